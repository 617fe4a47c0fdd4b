' Lets a user find and open ePrescriptions. On load and on Button1, a date range is searched
' through ePrescription.rechercherEprescription, and ListePrescriptions is filled with the
' returned numbers. tbEpresc holds the single number to consult, taken from a list selection or
' from a QR code read by frmLectQrCode. Button2 consults that number and, on an OK status, passes
' the results to the shared delegate chargerEPrescriptionFrmMethode and closes the form. Each
' handler catches FaultException before the general Exception and logs through
' ePrescription.logEPrescription with a code naming the failing call.
Imports System.ServiceModel
Imports TLSi_AssertionLibrary

Public Class frmTestEPrescription

    'permet de retourner vers l'application du logiciel
    'qui consulte l'ePrescription. (*) permet de reduire le niveau de imbrication
    'une déclaration par methode
    Public Delegate Sub chargerEPrescriptionFrmMethodeType(ByRef infoPrescription As ePrescriptionService.INFOPRESCRIPTION_SE_ARCONSEPRESCR, ByRef INFOMODIFICATION() As ePrescriptionService.INFOMODIFICATION_SE_ARCONSEPRESCR_INF_MODIF, ByRef INFOEXECUTION() As ePrescriptionService.INFOEXECUTION_SE_ARCONSEPRESCR_INF_EXEC)
    ''' <summary>
    ''' Shared, and invoked directly by Button2 once a consultation returns OK, so the calling code
    ''' must assign it before that button is used.
    ''' </summary>
    Public Shared chargerEPrescriptionFrmMethode As chargerEPrescriptionFrmMethodeType = Nothing
    ''' <summary>
    ''' Read by Load for the search and its error logs, so it must be set before the form is shown.
    ''' </summary>
    Public typePrescription As String

    ''' <summary>
    ''' Created on the first QR click and kept afterwards, so later clicks reuse the same reader
    ''' form.
    ''' </summary>
    Public frmQrCode As frmLectQrCode = Nothing

    Public Sub New()

        ' Cet appel est requis par le concepteur.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Re-runs the search for the dates picked in DateDebut and DateFin, with the fixed type
    ''' PRODUITS_SANTE rather than typePrescription.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Try
            ' The upper bound is DateFin plus one day with its time of day kept; for example,
            ' DateFin 10/03 14:30 gives 11/03 14:30.
            Dim prescriptions = ePrescription.rechercherEprescription(
                "PRODUITS_SANTE", "CREATION", DateDebut.Value, DateFin.Value.AddDays(1), True, False, "")

            Dim listeID As String = ""
            ' The list is emptied before the result check, so a search returning Nothing leaves it
            ' empty instead of showing earlier results.
            ListePrescriptions.Clear()
            If Not prescriptions Is Nothing Then
                For i = 0 To prescriptions.Length - 1
                    Dim dateEPresc = ePrescription.getDateDeIdentifiantEPrescription(prescriptions(i).PRESCRIPTION.Numero)

                    listeID &= prescriptions(i).PRESCRIPTION.Numero + vbCrLf
                    ListePrescriptions.Items.Add(prescriptions(i).PRESCRIPTION.Numero)

                Next
            End If

        Catch ex As AssertionException
            ' One semicolon-separated line: a timestamp to hundredths of a second, REQUETE, ERR,
            ' then the message and the full exception text.
            Dim msgLog = Format(Now, "dd/MM/yyyy;HH:mm:ss:ff") + ";REQUETE;ERR;" + ex.Message + " details : " + ex.ToString() + vbCrLf
            ' Appended (third argument True) to FisiADR.log in the TLSI folder under the
            ' executable's folder.
            My.Computer.FileSystem.WriteAllText(
                 Application.StartupPath & "/TLSI/FisiADR.log", msgLog, True)

            ' Only this exact message brings up the card-reader prompt; any other assertion
            ' failure is logged without showing anything.
            If (ex.Message = "Slot CPS invalide") Then
                MessageBox.Show("Erreur de lecture de la carte CPS" + vbCrLf + vbCrLf +
                    "Veuillez enlevez et remettre la carte CPS du lecteur" + vbCrLf + vbCrLf +
                    "Puis appuyez sur ""OK""")

            End If

            ePrescription.logEPrescription(msgLog, "PRODUITS_SANTE", "", "PR_AUT")

        Catch e1 As FaultException
            ' The TLSI mutex is released first, before any logging or message box, in this branch
            ' and in the general one.
            ServiceCommon.release_tlsi_mutex()
            ' Passed to GetMessageFault together with the fault; its value afterwards is what gets
            ' logged, under PR_WS_R_SOAP in the search handlers and PR_WS_C_SOAP in Button2.
            Dim idEPrescErreur As String = ""
            'permet d'extraire le code erreur
            Dim messageErreur = ServiceCommon.GetMessageFault(e1, idEPrescErreur)
            'log code erreur l'identifiant de l'epresc quyi a été relevé
            ePrescription.logEPrescription(idEPrescErreur, "PRODUITS_SANTE", "", "PR_WS_R_SOAP")


            'log erreur
            messageErreur = "exception dans appeler ePrescription : " & messageErreur
            ' Written to the general log, then shown to the user; Load does only the first.
            Log(messageErreur)
            MsgBox(messageErreur)

        Catch ex As Exception
            ServiceCommon.release_tlsi_mutex()
            'log erreur
            Dim messageErreur = ""
            ' The inner exception's message is added when there is one; otherwise only the outer
            ' message and the stack trace are used.
            If ex.InnerException Is Nothing Then
                messageErreur = "exception dans appeler ePrescription : " + ex.Message + " " + ex.StackTrace
            Else
                messageErreur = "exception dans appeler ePrescription  : " + ex.Message + " " + ex.InnerException.Message + " " + ex.StackTrace
            End If
            ePrescription.logEPrescription(messageErreur, "PRODUITS_SANTE", "", "PR_AUT")
            Log(messageErreur)
            MsgBox(messageErreur)

        End Try

    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Try
            Dim infoPrescription As ePrescriptionService.INFOPRESCRIPTION_SE_ARCONSEPRESCR
            Dim INFOMODIFICATION() As ePrescriptionService.INFOMODIFICATION_SE_ARCONSEPRESCR_INF_MODIF
            Dim INFOEXECUTION() As ePrescriptionService.INFOEXECUTION_SE_ARCONSEPRESCR_INF_EXEC


            Dim statConsuEPresc = ePrescription.consulterEprescription(
              tbEpresc.Text, infoPrescription, INFOMODIFICATION, INFOEXECUTION)

            ' Any status other than OK leaves the form open with nothing shown.
            If statConsuEPresc = ePrescription.statutConsulterEPrescType.OK Then

                chargerEPrescriptionFrmMethode(infoPrescription, INFOMODIFICATION, INFOEXECUTION)
                ' The form closes only after the delegate returns, so the delegate runs while this
                ' form still exists.
                Me.Close()
            End If
        Catch ex As AssertionException
            Dim msgLog = Format(Now, "dd/MM/yyyy;HH:mm:ss:ff") + ";REQUETE;ERR;" + ex.Message + " details : " + ex.ToString() + vbCrLf
            My.Computer.FileSystem.WriteAllText(
                 Application.StartupPath & "/TLSI/FisiADR.log", msgLog, True)

            If (ex.Message = "Slot CPS invalide") Then
                MessageBox.Show("Erreur de lecture de la carte CPS" + vbCrLf + vbCrLf +
                    "Veuillez enlevez et remettre la carte CPS du lecteur" + vbCrLf + vbCrLf +
                    "Puis appuyez sur ""OK""")

            End If

            ' Unlike the search handlers, the prescription type passed to the log here is empty.
            ePrescription.logEPrescription(msgLog, "", "", "PR_AUT")

        Catch e1 As FaultException
            ServiceCommon.release_tlsi_mutex()
            'declencher log code erreur et afficher le message
            'permet de logger l'identifiant de l'epresc erronée
            Dim idEPrescErreur As String = ""
            'permet d'extraire le code erreur
            Dim messageErreur = ServiceCommon.GetMessageFault(e1, idEPrescErreur)
            'log code erreur l'identifiant de l'epresc quyi a été relevé
            ePrescription.logEPrescription(idEPrescErreur, "", "", "PR_WS_C_SOAP")

            'log erreur
            messageErreur = "exception dans appeler ePrescription : " & messageErreur
            Log(messageErreur)
            MsgBox(messageErreur)

        Catch ex As Exception
            ServiceCommon.release_tlsi_mutex()
            'log erreur
            Dim messageErreur = ""
            If ex.InnerException Is Nothing Then
                messageErreur = "exception dans appeler ePrescription : " + ex.Message + " " + ex.StackTrace
            Else
                messageErreur = "exception dans appeler ePrescription  : " + ex.Message + " " + ex.InnerException.Message + " " + ex.StackTrace
            End If
            ePrescription.logEPrescription(messageErreur, "", "", "PR_AUT")
            Log(messageErreur)
            MsgBox(messageErreur)
        End Try
    End Sub

    ''' <summary>
    ''' Sets a window from 58 days ago to now and searches it with typePrescription, so the list is
    ''' filled as soon as the form opens.
    ''' </summary>
    Private Sub frmTestEPrescription_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            Me.DateDebut.Value = DateTime.Now.AddDays(-58)
            Me.DateFin.Value = DateTime.Now
            ' Formatting to dd/MM/yyyy and converting back with CDate drops the time of day, and
            ' the round trip needs a culture that reads the day first. For example, loading at
            ' 10/03 14:30 in a non-leap year gives bounds 11/01 00:00 and 11/03 00:00.
            Dim prescriptions = ePrescription.rechercherEprescription(
                    Me.typePrescription, "CREATION", CDate(DateDebut.Value.ToString("dd/MM/yyyy")), CDate(DateFin.Value.AddDays(1).ToString("dd/MM/yyyy")), True, False, "")

            Dim listeID As String = ""
            ListePrescriptions.Clear()
            If Not prescriptions Is Nothing Then
            For i = 0 To prescriptions.Length - 1
                Dim dateEPresc = ePrescription.getDateDeIdentifiantEPrescription(prescriptions(i).PRESCRIPTION.Numero)

                listeID &= prescriptions(i).PRESCRIPTION.Numero + vbCrLf
                ListePrescriptions.Items.Add(prescriptions(i).PRESCRIPTION.Numero)

            Next
            End If


        Catch ex As FaultException
            ' Load has no AssertionException branch and shows no message box; its failures are
            ' only logged.
            ServiceCommon.release_tlsi_mutex()
            Dim idEPrescErreur As String = ""
            'permet d'extraire le code erreur
            Dim messageErreur = ServiceCommon.GetMessageFault(ex, idEPrescErreur)
            'log code erreur l'identifiant de l'epresc quyi a été relevé
            ePrescription.logEPrescription(idEPrescErreur, Me.typePrescription, "", "PR_WS_R_SOAP")


            'log erreur
            messageErreur = "exception dans appeler ePrescription : " & messageErreur
            Log(messageErreur)

        Catch ex As Exception
            ServiceCommon.release_tlsi_mutex()
            'log erreur
            Dim messageErreur = ""
            If ex.InnerException Is Nothing Then
                messageErreur = "exception dans appeler ePrescription : " + ex.Message + " " + ex.StackTrace
            Else
                messageErreur = "exception dans appeler ePrescription  : " + ex.Message + " " + ex.InnerException.Message + " " + ex.StackTrace
            End If
            ePrescription.logEPrescription(messageErreur, Me.typePrescription, "", "PR_AUT")
            Log(messageErreur)

        End Try
    End Sub

    ''' <summary>
    ''' Shows a quick view of the selected prescription instead of returning it. The view holds its
    ''' date and, for each medication line, the molecules and then the posology, each on its own
    ''' line.
    ''' </summary>
    Private Sub ListePrescriptions_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles ListePrescriptions.MouseDoubleClick
        Dim infoPrescription As ePrescriptionService.INFOPRESCRIPTION_SE_ARCONSEPRESCR
        Dim INFOMODIFICATION() As ePrescriptionService.INFOMODIFICATION_SE_ARCONSEPRESCR_INF_MODIF
        Dim INFOEXECUTION() As ePrescriptionService.INFOEXECUTION_SE_ARCONSEPRESCR_INF_EXEC
        Try
        ' With nothing selected the handler does nothing.
        If ListePrescriptions.SelectedItems.Count > 0 Then
            Dim statConsuEPresc = ePrescription.consulterEprescription(
                   ListePrescriptions.SelectedItems.Item(0).Text,
                   infoPrescription, INFOMODIFICATION, INFOEXECUTION)

            If statConsuEPresc = ePrescription.statutConsulterEPrescType.OK Then
                Dim strInfoPresc As String = "PRESCRIPTION.Date = " + CStr(infoPrescription.PRESCRIPTION.Date) + vbCrLf
                ' For example, two medication lines give a five-line message with the date first;
                ' with no lines, only the date is shown.
                For i = 0 To infoPrescription.PRESCRIPTION.CONTENUPRESCRIPTION.LIGMEDICAMENTEUX.Count - 1
                    strInfoPresc += infoPrescription.PRESCRIPTION.CONTENUPRESCRIPTION.LIGMEDICAMENTEUX(i).Molecules + vbCrLf
                    strInfoPresc += infoPrescription.PRESCRIPTION.CONTENUPRESCRIPTION.LIGMEDICAMENTEUX(i).Posologie + vbCrLf
                Next
                MsgBox(strInfoPresc)

            End If

        End If
        Catch ex As AssertionException
            ' Assertion failures here are only displayed, not written to any log.
            MsgBox(ex.Message)
        Catch ex As Exception
            ServiceCommon.release_tlsi_mutex()
            Dim messageErreur = "exception dans appeler ePrescription : " + ex.Message + " " + ex.StackTrace
            ePrescription.logEPrescription(messageErreur, "", "", "PR_AUT")
            Log(messageErreur)
            MsgBox(messageErreur)
        End Try

    End Sub

    ''' <summary>
    ''' Keeps tbEpresc in step with the highlighted row so that Button2 consults that number. It
    ''' also shows the date that ePrescription derives from the number.
    ''' </summary>
    Private Sub ListePrescriptions_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ListePrescriptions.SelectedIndexChanged
        If ListePrescriptions.SelectedItems.Count > 0 Then
            Me.tbEpresc.Text = ListePrescriptions.SelectedItems.Item(0).Text
            lblDate.Text = ePrescription.getDateDeIdentifiantEPrescription(tbEpresc.Text).ToShortDateString
        End If

    End Sub

    ''' <summary>
    ''' Given to frmLectQrCode as majIdPresc. It hides the reader rather than closing it, so
    ''' btQrCode can show the same instance again.
    ''' </summary>
    Public Sub retour_IdPresc()
        frmQrCode.Visible = False

        Me.tbEpresc.Text = frmQrCode.idPresc
        ' An empty read still clears tbEpresc but leaves lblDate showing the previous date.
        If frmQrCode.idPresc.Length > 0 Then
            lblDate.Text = ePrescription.getDateDeIdentifiantEPrescription(tbEpresc.Text).ToShortDateString
        End If

    End Sub
    Private Sub btQrCode_Click(sender As Object, e As EventArgs) Handles btQrCode.Click
        ' The reader is configured only once, with the ePrescription read type, this callback, and
        ' this form as locSync.
        If (frmQrCode Is Nothing) Then
            frmQrCode = New frmLectQrCode()
            frmQrCode.type = frmLectQrCode.typeLecture.ePrescription

            'Définir l'action à prendre quand un qrcode est lu
            frmQrCode.majIdPresc = AddressOf retour_IdPresc

            'définition de la form principal 
            frmQrCode.locSync = Me
        End If

        ' Show is modeless, so this form stays usable while the reader is open.
        frmQrCode.Show()


    End Sub
End Class
