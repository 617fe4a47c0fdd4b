' Main menu form whose panels act as buttons: consulting received messages, reception over a
' serial port, reception from the mail services, settings, about and quit. Each panel has an image
' and a label; a mouse down or up swaps its border, its Resize handler lays out its children, and
' image and label clicks forward to the panel's Click handler. The Activated handler reads
' Talmera.ini and the code table to set the HPRIM and BioServ lock flags, and the consult handler
' checks those flags before opening the results screen. Reception registers ajoutMessageBase as
' the callback that renames or imports each saved attachment.
Option Compare Text
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Friend Class frmChoixUtil
	Inherits System.Windows.Forms.Form
	
    Public Const IdClasseDocBio As Short = 13

    Private Sub boutonAPropos_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles boutonAPropos.Click
        ' When the about form is not shown, it opens modally; clearing the default instance
        ' afterwards makes the next reference create a new form. When it is already visible, it is
        ' only hidden.
        If frmAPropos.Visible = False Then
            frmAPropos.ShowDialog()
            frmAPropos = Nothing
        Else
            frmAPropos.Hide()
        End If
    End Sub

    Public Sub boutonConsult_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles boutonConsult.Click
        Dim i As Double
        Try
            ' Set first, so it is True even when one of the path checks below stops the handler.
            traitementNormal = True
            ' A retrieval path is needed only for a mode that is not locked; the lock flags come
            ' from frmChoixUtil_Activated. For example, verrouille_HPRIM False with an empty
            ' cheminDirHPRIM shows the warning and opens nothing.
            If verrouille_HPRIM = False And cheminDirHPRIM = "" Then
                MsgBox("Vous devez d'abord entrer le chemin de récupération en mode point à point.", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation)
            ElseIf verrouille_BioServ = False And cheminDirBioServ = "" Then
                MsgBox("Vous devez d'abord entrer le chemin de récupération en mode BIOSERVEUR.", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation)
            Else
                ' Message 1 is deleted only if the processed-flag field holds one character, the
                ' extension is hpm and the content contains a fixed sender text, compared without
                ' regard to case. VB And does not short-circuit, so all three tests are evaluated.
                RequeteSQL = "SELECT * FROM " & nomTableHPRIM & " WHERE numMess = 1;"
                table_HPRIM = baseHPRIM.OpenRecordset(RequeteSQL)
                If table_HPRIM.RecordCount > 0 Then
                    If Len(table_HPRIM.Fields(nomChampMessTraites).Value) = 1 And table_HPRIM.Fields("extension").Value = "hpm" And InStr(videsinull(table_HPRIM.Fields("contenu")), "GIE DE L AVEN", CompareMethod.Text) > 0 Then
                        RequeteSQL = "DELETE FROM [" & nomTableHPRIM & "] WHERE numMess = 1;"
                        baseHPRIM.Execute(RequeteSQL)
                    End If
                End If
                ' The recordset is closed and released before table_HPRIM is reused for the next
                ' message number.
                table_HPRIM.Close()
                table_HPRIM = Nothing

                RequeteSQL = "SELECT * FROM " & nomTableHPRIM & " WHERE numMess = 2;"
                table_HPRIM = baseHPRIM.OpenRecordset(RequeteSQL)
                If table_HPRIM.RecordCount > 0 Then
                    If Len(table_HPRIM.Fields(nomChampMessTraites).Value) = 1 And table_HPRIM.Fields("extension").Value = "hpm" And InStr(videsinull(table_HPRIM.Fields("contenu")), "GIE DE L AVEN", CompareMethod.Text) > 0 Then
                        RequeteSQL = "DELETE FROM [" & nomTableHPRIM & "] WHERE numMess = 2;"
                        baseHPRIM.Execute(RequeteSQL)
                    End If
                End If
                table_HPRIM.Close()
                table_HPRIM = Nothing

                ' Message 3 follows the same pattern with a different sender text, plus a
                ' dateEnvoi test. The IsDBNull check sits in its own If because And would still
                ' evaluate the comparison on a null field.
                RequeteSQL = "SELECT * FROM " & nomTableHPRIM & " WHERE numMess = 3;"
                table_HPRIM = baseHPRIM.OpenRecordset(RequeteSQL)
                If table_HPRIM.RecordCount > 0 Then
                    If Not IsDBNull(table_HPRIM.Fields("dateEnvoi").Value) Then
                        If table_HPRIM.Fields("dateEnvoi").Value <> "14/04/2002" And Len(table_HPRIM.Fields(nomChampMessTraites).Value) = 1 And table_HPRIM.Fields("extension").Value = "hpm" And InStr(videsinull(table_HPRIM.Fields("contenu")), "FRANCETCOM FRANCE TELECOM", CompareMethod.Text) > 0 Then
                            RequeteSQL = "DELETE FROM [" & nomTableHPRIM & "] WHERE numMess = 3;"
                            baseHPRIM.Execute(RequeteSQL)
                        End If
                    End If
                End If
                table_HPRIM.Close()
                table_HPRIM = Nothing

                ' The wait cursor and DoEvents take effect before the results screen loads. The
                ' order is: hide nomMedFrm, load frmHPRIM2, set flg_frmHPRIM, then hide this menu.
                System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
                System.Windows.Forms.Application.DoEvents()
                nomMedFrm.Hide()
                frmHPRIM2.chargerForm()
                flg_frmHPRIM = True
                System.Windows.Forms.Application.DoEvents()
                Hide()
                System.Windows.Forms.Cursor.Current = Cursors.Default
            End If
        Catch VBerr As Exception
            ' Any failure in the queries or the loading is reported with its stack trace, and the
            ' menu stays shown.
            MsgBox(VBerr.Message & vbCrLf & VBerr.StackTrace)
        End Try
    End Sub
    ''' <summary>
    ''' Each MouseDown and MouseUp pair gives its panel a pressed look by switching between a 3D
    ''' border and no border.
    ''' </summary>
    Private Sub boutonConsult_MouseDown(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles boutonConsult.MouseDown
        BoutonPanel_Down(boutonConsult)
    End Sub

    Private Sub boutonConsult_MouseUp(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles boutonConsult.MouseUp
        BoutonPanel_Up(boutonConsult)
    End Sub
    Private Sub btnRecepP_MouseDown(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles btnRecepP.MouseDown
        BoutonPanel_Down(btnRecepP)
    End Sub

    Private Sub btnRecepP_MouseUp(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles btnRecepP.MouseUp
        BoutonPanel_Up(btnRecepP)
    End Sub
    Private Sub btnRecepAPI_MouseDown(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles btnRecepAPI.MouseDown
        BoutonPanel_Down(btnRecepAPI)
    End Sub

    Private Sub btnRecepAPI_MouseUp(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles btnRecepAPI.MouseUp
        BoutonPanel_Up(btnRecepAPI)
    End Sub
    Private Sub boutonParametres_MouseDown(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles boutonParametres.MouseDown
        BoutonPanel_Down(boutonParametres)
    End Sub

    Private Sub boutonParametres_MouseUp(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles boutonParametres.MouseUp
        BoutonPanel_Up(boutonParametres)
    End Sub
    Private Sub boutonAPropos_MouseDown(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles boutonAPropos.MouseDown
        BoutonPanel_Down(boutonAPropos)
    End Sub

    Private Sub boutonAPropos_MouseUp(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles boutonAPropos.MouseUp
        BoutonPanel_Up(boutonAPropos)
    End Sub
    Private Sub boutonQuitter_MouseDown(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles boutonQuitter.MouseDown
        BoutonPanel_Down(boutonQuitter)
    End Sub

    Private Sub boutonQuitter_MouseUp(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles boutonQuitter.MouseUp
        BoutonPanel_Up(boutonQuitter)
    End Sub

    ''' <summary>
    ''' The panel is passed ByRef, but only its BorderStyle property changes.
    ''' </summary>
    Private Sub BoutonPanel_Down(ByRef BoutonPanel As System.Windows.Forms.Panel)
        BoutonPanel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
    End Sub

    Private Sub BoutonPanel_Up(ByRef BoutonPanel As System.Windows.Forms.Panel)
        BoutonPanel.BorderStyle = System.Windows.Forms.BorderStyle.None
    End Sub
    ''' <summary>
    ''' If the named process is running, the windows are enumerated. The first visible window whose
    ''' GetWindowThreadProcessId output matches moduleThreads.thread_trouve is brought to the front
    ''' and maximized. Then hprim.jye under chemin is deleted, and End stops the application at once
    ''' without the usual form closing events.
    ''' </summary>
    Public Sub boutonQuitter_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles boutonQuitter.Click
        Dim retour_api As Integer
        Dim retour As Integer
        Dim i As Integer
        Dim num_thread As Integer
        Dim nomprocess As String

        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
        nomprocess = "teltarex.exe"
        If moduleThreads.trouve_process(nomprocess) = True Then
            moduleFenetres.recherche_fenetres()
            For i = 0 To moduleFenetres.nb_fen - 1
                retour = IsWindowVisible(moduleFenetres.liste_handles(i).no_hdl) 'Determiner si une fenetre est visible
                If retour Then
                    'on verifie si le handle de la fenetre appartient au processus trouve
                    GetWindowThreadProcessId(moduleFenetres.liste_handles(i).no_hdl, num_thread)

                    If num_thread = moduleThreads.thread_trouve Then
                        retour_api = SetForegroundWindow(moduleFenetres.liste_handles(i).no_hdl)
                        retour_api = ShowWindow(moduleFenetres.liste_handles(i).no_hdl, moduleFenetres.SW_SHOWMAXIMIZED)
                        ' Only the first matching window is activated.
                        Exit For
                    End If
                End If
            Next
        End If
        If System.IO.File.Exists(chemin & "\hprim.jye") Then Kill(chemin & "\hprim.jye") '2012-02-29
        System.Windows.Forms.Cursor.Current = Cursors.Arrow
        End
    End Sub
    ''' <summary>
    ''' Called by accesMSSante for each attachment, once written to the HPRIM folder. An HPRIM
    ''' attachment takes a resutext… name there, as ApiCrypt gives it, so the results screen lists it.
    ''' A CDA document is also imported into its patient's record: results and summary first, then
    ''' the document itself, each recorded in the HPRIM history. Nothing is filed when the patient or
    ''' the doctor stays unknown.
    ''' </summary>
    Public Sub ajoutMessageBase(ByRef mess As Teleservices.accesMSSante.messageMsSante, ByRef pj2 As Teleservices.accesMSSante.pieceJointe, ByRef contenu() As Byte)
        ' A content that is not CDA is decoded with the system default encoding. It is renamed
        ' only if it contains one of the three HPRIM markers; otherwise the file stays under its
        ' attachment name.
        If Not CommunicationLibrary.traiterMessage.lireCDA(contenu) Then
            Dim texte As String = System.Text.Encoding.Default.GetString(contenu)
            If InStr(texte, MarqueFinMessage) > 0 Or InStr(texte, MarqueFinFichier) > 0 Or InStr(texte, MarqueCodage) > 0 Then
                Dim idCde As String
                ' The name has one-second resolution, and the format escapes h as a literal: a
                ' file saved at 14:05:09 ends in _14h05h09.hpr. If that name already exists, the
                ' loop spins, pumping events, until the clock reaches a free second.
                Do
                    idCde = cheminDirHPRIM & "/resutext" & Format(Now, "yyyyMMdd_HH\hmm\hss") & ".hpr"
                    Application.DoEvents()
                Loop While IO.File.Exists(idCde)
                ' pj2 is ByRef, so the caller sees the new path after the move.
                IO.File.Move(pj2.chemin, idCde)
                pj2.chemin = idCde
            End If
            Exit Sub
        End If
        ' The doctor is set before the CDA is loaded. The patient data read below comes from
        ' traiterMessage.CDAEnCours, so it is only valid after chargerFichierCDA has run.
        Dim entree As Interface_Communication_Entree = CommunicationLibrary.Outils.Communication_librairie
        Dim annule As Boolean
        entree.setMedecin(mess.idPraticien)
        Dim identifiant As String = entree.chargerFichierCDA(New IO.MemoryStream(contenu), cheminDirHPRIM, mess.expediteur, annule)
        ' When the load is cancelled, no history entry and no attachment are written.
        If annule Then Exit Sub
        If identifiant.Length > 0 Then entree.majHistoriqueDocument(identifiant)
        With CommunicationLibrary.traiterMessage.CDAEnCours
            ' The attachment is filed under num_medecin, with the patient's name, first name and
            ' birth date taken from the CDA just loaded and the message subject.
            entree.ajouterPiecesJointesDossierPatient(True, pj2.chemin, CStr(num_medecin), mess.sujet, .patient.nom, .patient.prenom, .dateNaissancePatient)
        End With
    End Sub
    Private Sub btnRecepAPI_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnRecepAPI.Click
        ' Mono keeps the mouse on the clicked control until Click returns: the screens the reception opens get it back.
        eventSender.Capture = False
        ' MSSante reception runs to completion before the second reception starts.
        ' receptionMsSante catches its own errors, so a failure there does not stop the second
        ' call.
        Me.receptionMsSante()
        Me.receptionApicrypt()
    End Sub
    Public Sub receptionMsSante()
        Dim i As Integer
        Dim r As Integer
        Dim s As String
        ' The whole reception is skipped unless the active key equals 1; a missing key reads as 0.
        i = GetPrivateProfileInt("MsSante", "active", 0, chemin & "\Talmera.ini")
        If i = 1 Then
            Try
                ' ajoutMessageBase is registered as the callback for each attachment saved during
                ' the receptions below.
                Teleservices.accesMSSante.initialiserService(chemin & "\Talmera.ini", Nothing, Nothing, AddressOf ajoutMessageBase, Nothing)

                ' The buffer is filled with spaces, but only 255 characters are requested, and the
                ' returned count trims the unused rest.
                s = Space(5000)
                i = GetPrivateProfileString("MsSante", "emails", "", s, 255, chemin & "\Talmera.ini")
                s = VB.Left(s, i)

                ' The emails key holds comma-separated entries of the form address:flag:extra. For
                ' "a:1:x, b:0, c", a is received with x, b is skipped because its flag is not 1,
                ' and c has no flag, so it is received with an empty third argument.
                Dim t() As String = s.Split(New Char() {CChar(",")})
                For i = 0 To t.Length - 1
                    t(i) = Trim(t(i))
                    If t(i).Length > 0 Then
                        Dim w() As String
                        w = t(i).Split(New Char() {CChar(":")})
                        If w.Length > 1 Then
                            If w(1) = "1" Then
                                Teleservices.accesMSSante.recevoirMessagesMSSante(w(0), cheminDirHPRIM, If(w.Length > 2, w(2), ""))
                            End If
                        Else
                            Teleservices.accesMSSante.recevoirMessagesMSSante(w(0), cheminDirHPRIM, "")
                        End If
                    End If
                Next
            Catch ex As Exception
                ' An exception ends the loop, so the mailboxes after the failing one are not read.
                MsgBox("Erreur dans la reception des messages MSSanté" & vbCrLf & ex.Message)
            End Try
        End If
    End Sub
    Public Sub receptionApicrypt()
        Dim api As New CommunicationLibrary.ApiCrypt
        ' The library's ini path is set before ctrl_parametres runs, and reception happens only if
        ' that check returns True.
        CommunicationLibrary.ModuleIni.cheminMainIni = chemin & "\Talmera.ini"
        If api.ctrl_parametres = True Then
            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
            api.reception_messages()
            System.Windows.Forms.Cursor.Current = Cursors.Default
        End If
        api = Nothing
    End Sub
    Public Sub btnRecepP_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnRecepP.Click

        ' Any error jumps to the handler, which exits without a message in both of its branches.
        On Error GoTo ERR_BTNI_P_CLICK
        ' mode_recep is set before the port-choice form is shown; this menu is then hidden rather
        ' than closed.
        mode_recep = True
        frmChoixPorts2.Show()
        Me.Hide()
        Exit Sub

ERR_BTNI_P_CLICK:
        If Err.Number = 364 Then
            Exit Sub
        End If
    End Sub
    Private Sub boutonParametres_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles boutonParametres.Click
        frmParametres.Show()
        Me.Hide()
    End Sub

    ''' <summary>
    ''' Runs on every activation, so changes made on other screens, such as the lock rows or the ini
    ''' test flag, are picked up when the user returns to the menu.
    ''' </summary>
    Private Sub frmChoixUtil_Activated(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Activated
        On Error GoTo err_activate
        Dim rsOptions As DAO.Recordset
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized

        b_mode_test = (GetIni("Options", "mode_test", chemin & "\Talmera.ini"))

        ' In test mode the port reception button is always enabled, and the lock flags keep their
        ' earlier values.
        If b_mode_test = True Then
            btnRecepP.Enabled = True
        Else
            btnRecepP.Enabled = False
        End If

        RequeteSQL = "SELECT num FROM [" & nomTableCode & "] WHERE verrouHPRIM = TRUE;"
        rsOptions = baseHPRIM.OpenRecordset(RequeteSQL)

        '  Si le flag test est désactivé, contrôler le verrou HPRIM
        '   Sinon débloquer le bouton
        If b_mode_test = False Then
            ' deblocage_virtuel unlocks HPRIM without reading the table and leaves
            ' verrouille_BioServ unchanged.
            If deblocage_virtuel = True Then
                btnRecepP.Enabled = True
                verrouille_HPRIM = False
            Else
                ' HPRIM counts as locked when any row of the code table has verrouHPRIM set; the
                ' button state is the inverse of that lock.
                btnRecepP.Enabled = (rsOptions.RecordCount = 0)
                verrouille_HPRIM = (rsOptions.RecordCount > 0)
                ' The BioServ lock follows the same rule, using the verrouBioServ column of the
                ' same table.
                verrouille_BioServ = (baseHPRIM.OpenRecordset("SELECT num FROM [" & nomTableCode & "] WHERE verrouBioServ = TRUE;").RecordCount > 0)
            End If
        End If

        rsOptions.Close()
        rsOptions = Nothing
        Exit Sub
err_activate:
        ' rsOptions may still be Nothing if the error happened before the query opened it.
        If Not rsOptions Is Nothing Then rsOptions.Close()
        Traite_Erreur("Form_Activate")
    End Sub

    Private Sub frmChoixUtil_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        ' Control scaling for the form is delegated to Redimensionne when the form loads.
        Call Redimensionne(Me, 12000, 9000, 0)
    End Sub

    Private Sub Image2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Image2.Click
        ' Image clicks forward to the panel's Click handler with the panel as sender. Image4
        ' instead passes its own sender, so the Capture reset in btnRecepAPI_Click applies to the
        ' image.
        Call boutonConsult_Click(boutonConsult, New System.EventArgs())
    End Sub

    Private Sub Image3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Image3.Click
        Call btnRecepP_Click(btnRecepP, New System.EventArgs())
    End Sub

    Private Sub Image4_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Image4.Click
        Call btnRecepAPI_Click(eventSender, New System.EventArgs())
    End Sub

    Private Sub Image5_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Image5.Click
        Call boutonParametres_Click(boutonParametres, New System.EventArgs())
    End Sub

    Private Sub Image6_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Image6.Click
        Call boutonAPropos_Click(boutonAPropos, New System.EventArgs())
    End Sub

    Private Sub boutonConsult_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles boutonConsult.Resize
        ' Image and label are centred horizontally, and the label sits 5 pixels above the bottom.
        ' The image is centred in the space above the label: height 100 with a 15-high label gives
        ' label top 80, and a 32-high image then gets top 40 - 16 = 24. With Option Strict Off,
        ' the Double results are rounded to integers.
        Image2.Left = ((sender.width / 2) - (Image2.Width / 2))
        Label2.Left = ((sender.width / 2) - (Label2.Width / 2))
        Label2.Top = (sender.height - Label2.Height) - 5
        Image2.Top = (Label2.Top / 2) - (Image2.Height / 2)
    End Sub

    Private Sub btnRecepP_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRecepP.Resize
        Image3.Left = ((sender.width / 2) - (Image3.Width / 2))
        Label3.Left = ((sender.width / 2) - (Label3.Width / 2))
        Label3.Top = (sender.height - Label3.Height) - 5
        Image3.Top = (Label3.Top / 2) - (Image3.Height / 2)
    End Sub

    Private Sub btnRecepAPI_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRecepAPI.Resize
        Image4.Left = ((sender.width / 2) - (Image4.Width / 2))
        Label4.Left = ((sender.width / 2) - (Label4.Width / 2))
        Label4.Top = (sender.height - Label4.Height) - 5
        Image4.Top = (Label4.Top / 2) - (Image4.Height / 2)
    End Sub

    Private Sub boutonAPropos_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles boutonAPropos.Resize
        Image6.Left = ((sender.width / 2) - (Image6.Width / 2))
        Label6.Left = ((sender.width / 2) - (Label6.Width / 2))
        Label6.Top = (sender.height - Label6.Height) - 5
        Image6.Top = (Label6.Top / 2) - (Image6.Height / 2)
    End Sub

    Private Sub boutonParametres_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles boutonParametres.Resize
        Image5.Left = ((sender.width / 2) - (Image5.Width / 2))
        Label5.Left = ((sender.width / 2) - (Label5.Width / 2))
        Label5.Top = (sender.height - Label5.Height) - 5
        Image5.Top = (Label5.Top / 2) - (Image5.Height / 2)
    End Sub

    Private Sub boutonQuitter_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles boutonQuitter.Resize
        ' The quit panel has only a label, centred both horizontally and vertically.
        Label7.Left = ((sender.width / 2) - (Label7.Width / 2))
        Label7.Top = (sender.height / 2) - (Label7.Height / 2)
    End Sub

    Private Sub Label7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label7.Click
        ' A click on the label forwards to the quit handler with the panel as sender.
        Call boutonQuitter_Click(boutonQuitter, New System.EventArgs())
    End Sub
End Class
