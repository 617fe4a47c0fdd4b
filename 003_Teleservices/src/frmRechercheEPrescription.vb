''' <summary>
''' Lets the user search for e-prescriptions, browse the hits and pick one to load elsewhere. The
''' search button collects the assured and beneficiary NIRs, birth date and rank, then runs one or
''' seven ePrescription.rechercherEprescription queries over the chosen date range.
''' ajouterEPrescriptionList shows each hit in ListePrescriptions and records its identifier in
''' listeEPrescriptionId at the same index, so selection handlers can map an item back to its
''' identifier. The chosen identifier reaches tbEpresc by selection, typing or the QR-code reader,
''' and the consult button passes the fetched details to the shared callback
''' chargerEPrescriptionFrmMethode before closing the form.
''' </summary>
Public Class frmRechercheEPrescription
    Public typePrescription As String

    ''' <summary>
    ''' Shared, so one callback serves every instance of this form; it must be assigned before
    ''' btConsulterPrescription is used, otherwise Invoke on Nothing throws and the generic handler
    ''' reports it.
    ''' </summary>
    Public Shared chargerEPrescriptionFrmMethode As chargerEPrescriptionFrmMethodeType = Nothing

    ' permet le retour du QrCode.
    Public frmQrCode As frmLectQrCode = Nothing

    ''' <summary>
    ''' Parallel to ListePrescriptions.Items: entry n is the identifier of item n, so both must
    ''' always be added to and cleared together.
    ''' </summary>
    Public listeEPrescriptionId As List(Of String) = New List(Of String)
    Sub New()

        ' Cet appel est requis par le concepteur.
        InitializeComponent()

        ' Ajoutez une initialisation quelconque après l'appel InitializeComponent().

    End Sub

    ''' <summary>
    ''' Appends results without clearing, so several searches can accumulate; a Nothing array adds
    ''' nothing.
    ''' </summary>
    Sub ajouterEPrescriptionList(ByRef res() As ePrescriptionService.ARRECHEPRESCR)
        Dim txt As String = ""
        If Not res Is Nothing Then
            For i As Integer = 0 To res.Length - 1

                ' Only the display needs this date, which is derived from the identifier itself
                ' rather than read from a response field.
                Dim dateEPres As System.DateTime = ePrescription.getDateDeIdentifiantEPrescription(res(i).PRESCRIPTION.Numero)
                txt = txt & res(i).PRESCRIPTION.Numero & vbCrLf
                Dim NIR As String
                If res(i).PATIENT.NumNIR IsNot Nothing Then
                    NIR = res(i).PATIENT.NumNIR
                Else
                    NIR = res(i).PATIENT.NumNIROD
                End If
                ' The stored NIR lacks its key, so the key is computed and appended before looking
                ' up the patient locally.
                NIR = NIR & accesAdr.getCleNir(NIR)
                ' The birth date is turned into digits only, e.g. "1980-05-12" becomes "19800512",
                ' for the local patient lookup.
                Dim Ddn = res(i).PATIENT.DateNai.Replace("-", "")
                Dim rangBeneficiaire As String = res(i).PATIENT.Rang
                Dim inf As Structures_publiques_cartevitale.donnpatass = teleservices_librairie.getInfosPatientBaseSelection(NIR, Ddn, rangBeneficiaire)
                ' Added before the list item in both branches below so the indexes of the two
                ' collections stay aligned.
                listeEPrescriptionId.Add(res(i).PRESCRIPTION.Numero)

                ' With no local patient match, the item shows the NIR and the raw birth date
                ' instead of a name.
                If inf Is Nothing Then
                    ListePrescriptions.Items.Add(NIR & " né le " & res(i).PATIENT.DateNai & vbCrLf & dateEPres.ToString("dd/MM/yyyy"))
                Else
                    ListePrescriptions.Items.Add(inf.nom.ToUpper & " " & inf.prenom & vbCrLf & dateEPres.ToString("dd/MM/yyyy"))
                End If
            Next
        End If
    End Sub
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles btRechercherPrescription.Click
        Try
            ' Stays True only when both NIR fields are empty, and is then passed to every search
            ' call below.
            Dim recherchePar = True
            ' These search criteria are assigned here rather than passed as arguments, so they are
            ' reset on each search.
            NIR_Assure = ""
            NIR_Beneficiaire = ""
            If tbOuvrantDroit.Text.Length > 0 Then
                recherchePar = False
                NIR_Assure = tbOuvrantDroit.Text.Replace(" ", "")
            End If
            If tbBeneficiaire.Text.Length > 0 Then
                recherchePar = False
                NIR_Beneficiaire = tbBeneficiaire.Text.Replace(" ", "")
            End If
            If IsDate(tbDateNaissance.Text) Then
                ' A parsable date is formatted with a zero time, e.g. 12/05/1980 gives
                ' "19800512000000".
                date_Naissance = CType(tbDateNaissance.Text, Date).ToString("yyyyMMdd000000")
            ElseIf tbDateNaissance.Text.Length = 10 Then
                date_Naissance = tbDateNaissance.Text.Substring(6, 4) & tbDateNaissance.Text.Substring(3, 2) & tbDateNaissance.Text.Substring(0, 2) & "000000"
            Else
                date_Naissance = ""
            End If
            ' A non-numeric rank field falls back to rank 1.
            If IsNumeric(tbRang.Text) Then
                rang = tbRang.Text
            Else
                rang = 1
            End If
            Dim res() As ePrescriptionService.ARRECHEPRESCR
            ' Checked before clearing, so an empty type leaves the previous results on screen.
            If cbTypePresc.Text.Length = 0 Then
                MsgBox("Veuillez Rentrer un Type de Prescription")
                Exit Sub
            End If
            ' efface la liste de presc
            ListePrescriptions.Clear()
            listeEPrescriptionId.Clear()

            ' Runs seven searches in sequence and appends each result set; an exception part-way
            ' leaves the earlier results listed.
            If cbTypePresc.Text = "TOUTES PRESCRIPTIONS" Then
                ' Each search passes the day after the chosen end date as its upper bound.
                res = ePrescription.rechercherEprescription("PRODUITS_SANTE", cbTypeDate.Text, DateDebut.Value, DateFin.Value.AddDays(1), False, recherchePar, cbSousTypePrescription.Text)
                ajouterEPrescriptionList(res)
                res = ePrescription.rechercherEprescription("BIO", cbTypeDate.Text, DateDebut.Value, DateFin.Value.AddDays(1), False, recherchePar, cbSousTypePrescription.Text)
                ajouterEPrescriptionList(res)
                res = ePrescription.rechercherEprescription("KINE", cbTypeDate.Text, DateDebut.Value, DateFin.Value.AddDays(1), False, recherchePar, cbSousTypePrescription.Text)
                ajouterEPrescriptionList(res)
                res = ePrescription.rechercherEprescription("INFIRMIER", cbTypeDate.Text, DateDebut.Value, DateFin.Value.AddDays(1), False, recherchePar, cbSousTypePrescription.Text)
                ajouterEPrescriptionList(res)
                res = ePrescription.rechercherEprescription("PEDICURE", cbTypeDate.Text, DateDebut.Value, DateFin.Value.AddDays(1), False, recherchePar, cbSousTypePrescription.Text)
                ajouterEPrescriptionList(res)
                res = ePrescription.rechercherEprescription("ORTHOPHONISTE", cbTypeDate.Text, DateDebut.Value, DateFin.Value.AddDays(1), False, recherchePar, cbSousTypePrescription.Text)
                ajouterEPrescriptionList(res)
                res = ePrescription.rechercherEprescription("ORTHOPTISTE", cbTypeDate.Text, DateDebut.Value, DateFin.Value.AddDays(1), False, recherchePar, cbSousTypePrescription.Text)
                ajouterEPrescriptionList(res)
            Else
                res = ePrescription.rechercherEprescription(cbTypePresc.Text, cbTypeDate.Text, DateDebut.Value, DateFin.Value.AddDays(1), False, recherchePar, cbSousTypePrescription.Text)
                ajouterEPrescriptionList(res)
            End If

        Catch ex As TLSi_AssertionLibrary.AssertionException
            ' Appends a semicolon-separated line with timestamp, marker and message to FisiADR.log
            ' under the application folder.
            Dim log As String = Format(Now, "dd/MM/yyyy;HH:mm:ss:ff") & ";REQUETE;ERR;" & ex.Message & " details : " & ex.ToString & vbCrLf
            My.Computer.FileSystem.WriteAllText(Application.StartupPath & "/TLSI/FisiADR.log", log, True)
            ' Only this exact assertion message gets the instruction to reinsert the CPS card;
            ' other assertion failures are logged silently.
            If ex.Message = "Slot CPS invalide" Then
                MessageBox.Show("Erreur de lecture de la carte CPS" & vbCrLf & vbCrLf & "Veuillez enlevez et remettre la carte CPS du lecteur" & vbCrLf & vbCrLf & "Puis appuyez sur ""OK""")
            End If
            ePrescription.logEPrescription(log, "PRODUITS_SANTE", "", "PR_AUT")
        Catch ex As System.ServiceModel.FaultException
            ' Unlike the assertion handler, the fault and generic handlers call release_tlsi_mutex
            ' before reporting.
            release_tlsi_mutex()
            Dim erreur As String = ""
            ' erreur, passed in empty, is what gets logged, while the returned text is shown to
            ' the user.
            Dim msg As String = GetMessageFault(ex, erreur)
            ePrescription.logEPrescription(erreur, "PRODUITS_SANTE", "", "PR_WS_R_SOAP")
            msg = "exception dans appeler ePrescription : " & msg
            Log(msg)
            MsgBox(msg)

        Catch ex As Exception
            ' Gestionnaire des autres exceptions
            release_tlsi_mutex()
            Dim msg As String
            If ex.InnerException Is Nothing Then
                msg = "exception dans appeler ePrescription : " & ex.Message & " " & ex.StackTrace
            Else
                msg = "exception dans appeler ePrescription  : " & ex.Message & " " & ex.InnerException.Message & " " & ex.StackTrace
            End If

            ePrescription.logEPrescription(msg, "PRODUITS_SANTE", "", "PR_AUT")
            Log(msg)
            MsgBox(msg)
        End Try
    End Sub

    Private Sub btConsulterPrescription_Click(sender As Object, e As EventArgs) Handles btConsulterPrescription.Click
        Try
            Dim curPrescription As ePrescriptionService.INFOPRESCRIPTION_SE_ARCONSEPRESCR
            Dim infoModifications As ePrescriptionService.INFOMODIFICATION_SE_ARCONSEPRESCR_INF_MODIF()
            Dim infoExectutions As ePrescriptionService.INFOEXECUTION_SE_ARCONSEPRESCR_INF_EXEC()
            ' Uses whatever identifier is in tbEpresc, whether selected from the list, typed, or
            ' returned by the QR-code reader.
            Dim res = ePrescription.consulterEprescription(tbEpresc.Text, curPrescription, infoModifications, infoExectutions)
            If res = ePrescription.statutConsulterEPrescType.OK Then
                ' On success the three results are handed to the shared callback and the form
                ' closes; statuses other than the two checked below show nothing.
                chargerEPrescriptionFrmMethode.Invoke(curPrescription, infoModifications, infoExectutions)
                Me.Close()
            Else
                If res = ePrescription.statutConsulterEPrescType.PasDeEPrescription Then
                    MsgBox("Cette ePrescription n'existe pas")
                ElseIf res = ePrescription.statutConsulterEPrescType.EnErreurAssertion Then
                    MsgBox("Erreur dans la génération de la requète")
                End If
            End If
        Catch ex As System.ServiceModel.FaultException
            release_tlsi_mutex()
            Dim erreur As String = ""
            Dim msg As String = GetMessageFault(ex, erreur)
            ePrescription.logEPrescription(erreur, "", "", "PR_WS_C_SOAP")
            msg = "exception dans appeler ePrescription : " & msg
            Log(msg)
            MsgBox(msg)
        Catch ex As Exception
            ' Gestionnaire des autres exceptions
            release_tlsi_mutex()
            Dim msg As String
            If ex.InnerException Is Nothing Then
                msg = "exception dans appeler ePrescription : " & ex.Message & " " & ex.StackTrace
            Else
                msg = "exception dans appeler ePrescription  : " & ex.Message & " " & ex.InnerException.Message & " " & ex.StackTrace
            End If
            ePrescription.logEPrescription(msg, "", "", "PR_AUT")
            Log(msg)
            MsgBox(msg)
        End Try
    End Sub

    ''' <summary>
    ''' Defaults the search range to the last 58 days up to today.
    ''' </summary>
    Private Sub frmTestEPrescription_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        DateDebut.Value = Date.Now.AddDays(-58)
        DateFin.Value = Date.Now
    End Sub

    Private Sub ListePrescriptions_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles ListePrescriptions.MouseDoubleClick
        Try
        If ListePrescriptions.SelectedItems.Count > 0 Then
            Dim curPrescription As ePrescriptionService.INFOPRESCRIPTION_SE_ARCONSEPRESCR
            Dim infoModifications As ePrescriptionService.INFOMODIFICATION_SE_ARCONSEPRESCR_INF_MODIF()
            Dim infoExectutions As ePrescriptionService.INFOEXECUTION_SE_ARCONSEPRESCR_INF_EXEC()
            ' Relies on listeEPrescriptionId sharing indexes with the list items to find the
            ' identifier of the first selected item.
            Dim res = ePrescription.consulterEprescription(listeEPrescriptionId(ListePrescriptions.SelectedIndices(0)), curPrescription, infoModifications, infoExectutions)
            If res = ePrescription.statutConsulterEPrescType.OK Then
                ' Shows the prescription date and, for each medication line, its molecules and
                ' dosage in a message box, without calling the shared callback.
                Dim txt As String = "PRESCRIPTION.Date = " & curPrescription.PRESCRIPTION.Date & vbCrLf
                For i As Integer = 0 To (curPrescription.PRESCRIPTION.CONTENUPRESCRIPTION.LIGMEDICAMENTEUX.Count - 1)
                    txt = txt & curPrescription.PRESCRIPTION.CONTENUPRESCRIPTION.LIGMEDICAMENTEUX(i).Molecules & vbCrLf
                    txt = txt & curPrescription.PRESCRIPTION.CONTENUPRESCRIPTION.LIGMEDICAMENTEUX(i).Posologie & vbCrLf
                Next
                MsgBox(txt)
            Else
                If res = ePrescription.statutConsulterEPrescType.PasDeEPrescription Then
                    MsgBox("Cette ePrescription n'existe pas")
                ElseIf res = ePrescription.statutConsulterEPrescType.EnErreurAssertion Then
                    MsgBox("Erreur dans la génération de la requète")
                End If
            End If
        End If
        Catch ex As Exception
            release_tlsi_mutex()
            Dim msg As String = "exception dans appeler ePrescription : " & ex.Message & " " & ex.StackTrace
            ePrescription.logEPrescription(msg, "", "", "PR_AUT")
            Log(msg)
            MsgBox(msg)
        End Try
    End Sub

    Private Sub ListePrescriptions_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ListePrescriptions.SelectedIndexChanged
        If ListePrescriptions.SelectedItems.Count > 0 Then
            ' Mirrors the selection into tbEpresc so the consult button works on it, and shows the
            ' date encoded in the identifier.
            tbEpresc.Text = listeEPrescriptionId(ListePrescriptions.SelectedIndices(0))
            lblDate.Text = ePrescription.getDateDeIdentifiantEPrescription(tbEpresc.Text).ToShortDateString
        End If
    End Sub

    ''' <summary>
    ''' Called back by the QR-code form through majIdPresc; it hides that form, which stays
    ''' allocated for reuse.
    ''' </summary>
    Sub retour_IdPresc()
        frmQrCode.Visible = False
        tbEpresc.Text = frmQrCode.idPresc
        ' The date is only derived when an identifier was actually read, so an empty result just
        ' clears tbEpresc.
        If frmQrCode.idPresc.Length > 0 Then
            lblDate.Text = ePrescription.getDateDeIdentifiantEPrescription(tbEpresc.Text).ToShortDateString
        End If
    End Sub

    Private Sub btQrCode_Click(sender As Object, e As EventArgs) Handles btQrCode.Click
        ' The reader form is created and wired once, then only shown again on later clicks.
        If frmQrCode Is Nothing Then
            frmQrCode = New frmLectQrCode
            frmQrCode.type = frmLectQrCode.typeLecture.ePrescription
            frmQrCode.majIdPresc = AddressOf retour_IdPresc
            frmQrCode.locSync = Me
        End If
        frmQrCode.Show()
    End Sub

    Private Sub tbOuvrantDroit_TextChanged(sender As Object, e As EventArgs) Handles tbOuvrantDroit.TextChanged
        ' Assigning Text raises TextChanged again, and the caret is moved to the end so typing
        ' continues after the reformatted text.
        tbOuvrantDroit.Text = interface_generale.trtNIRChange(tbOuvrantDroit.Text)
        tbOuvrantDroit.SelectionStart = tbOuvrantDroit.Text.Length
        ' At 15 characters the first 13 are checked as the NIR and the last 2 as its key; other
        ' lengths keep the previous colour.
        If tbOuvrantDroit.Text.Length = 15 Then
            If accesAdr.isNirEtCleValide(Microsoft.VisualBasic.Left(tbOuvrantDroit.Text, 13), Microsoft.VisualBasic.Right(tbOuvrantDroit.Text, 2)) Then
                ' &H80000008 is the OLE system colour for window text, while 255 is pure red in
                ' OLE's BGR order, flagging an invalid NIR.
                tbOuvrantDroit.ForeColor = ColorTranslator.FromOle(&H80000008)
            Else
                tbOuvrantDroit.ForeColor = ColorTranslator.FromOle(255)
            End If
        End If
    End Sub
    Private Sub tbBeneficiaire_TextChanged(sender As Object, e As EventArgs) Handles tbBeneficiaire.TextChanged
        ' Same reformatting and key check as the assured NIR field, applied to the beneficiary
        ' NIR.
        tbBeneficiaire.Text = interface_generale.trtNIRChange(tbBeneficiaire.Text)
        tbBeneficiaire.SelectionStart = tbBeneficiaire.Text.Length
        If tbBeneficiaire.Text.Length = 15 Then
            If accesAdr.isNirEtCleValide(Microsoft.VisualBasic.Left(tbBeneficiaire.Text, 13), Microsoft.VisualBasic.Right(tbBeneficiaire.Text, 2)) Then
                tbBeneficiaire.ForeColor = ColorTranslator.FromOle(&H80000008)
            Else
                tbBeneficiaire.ForeColor = ColorTranslator.FromOle(255)
            End If
        End If
    End Sub

    Private Sub Button1_Click_1(sender As Object, e As EventArgs) Handles Button1.Click
        Dim b64 As String

        ' Builds the RTF picture of a QR code at medium error correction for a fixed text, then
        ' wraps it in a minimal RTF header.
        b64 = ePrescription.getRTFImageQrCode(QRCoder.QRCodeGenerator.ECCLevel.M, "Bonjour")
        b64 = "{\rtf1{\fonttbl}{\colortbl;}{" & "\" & "stylesheet}{" & "\" & "info}" & b64 & "}"


        ' FileMode.Create overwrites any existing file; the RTF text is written as ASCII bytes to
        ' a fixed path.
        Dim fs As System.IO.FileStream = System.IO.File.Open("c:\teltarex\imageRTF.rtf", System.IO.FileMode.Create)
        Dim info As Byte() = System.Text.Encoding.ASCII.GetBytes(b64)
        fs.Write(info, 0, info.Length)
        fs.Close()

    End Sub

    ''' <summary>
    ''' Its ByRef parameters match the three outputs of consulterEprescription, which
    ''' btConsulterPrescription forwards unchanged.
    ''' </summary>
    Public Delegate Sub chargerEPrescriptionFrmMethodeType(ByRef infoPrescription As ePrescriptionService.INFOPRESCRIPTION_SE_ARCONSEPRESCR, ByRef INFOMODIFICATION As ePrescriptionService.INFOMODIFICATION_SE_ARCONSEPRESCR_INF_MODIF(), ByRef INFOEXECUTION As ePrescriptionService.INFOEXECUTION_SE_ARCONSEPRESCR_INF_EXEC())
End Class
