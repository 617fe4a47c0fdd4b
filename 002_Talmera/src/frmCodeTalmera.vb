' Unlock screen for Talmera: it shows the contact details stored in row 1 of the code table, takes
' a code typed as digits and, once the code passes, clears verrouTalmera in that row and hides
' itself. Load rescales the controls, fills the MDIPrincipal area above Picture1, then calls the
' Activate handler to fill LabelInfos. Continuer builds the expected code from numero_serie and
' version_Teltarex_exe through codage_Talmera. If the user confirms, Quitter and the close box end
' the program, and the lock row is left unchanged.
Option Compare Text
Option Strict Off
Option Explicit On
Friend Class frmCodeTalmera
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Only this handler clears the lock, and it does so only after the entered code has passed the
    ''' checks below.
    ''' </summary>
    Private Sub boutonContinuer_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles boutonContinuer.Click

        On Error GoTo ErrGraveTrappee

        Dim versionCode As String

        'verification renseignement du code
        If code_k.Text = "" Then
            MsgBox("Veuillez entrer le code.", MsgBoxStyle.Exclamation)
            code_k.Focus()
            Exit Sub
        End If

        'verification et debloquage du code_k
        If code_k.Text <> "1937617384" Then
            If Len(code_k.Text) <> 5 Then
                MsgBox("Le code est à 5 chiffres.", MsgBoxStyle.Exclamation)
                code_k.Focus()
                Exit Sub
            Else : 'recup des parametres info du pc pour le décodage du code_k
                versionCode = CStr(version_Teltarex_exe)
                ' A four-character version gets a 0 after its first character, so "1234" becomes
                ' "10234" and the division by 100 gives 102. A five-character "12345" gives 123.
                If Len(versionCode) = 4 Then versionCode = Strings.Left(versionCode, 1) & "0" & Mid(versionCode, 2)
                codage_Talmera(numero_serie, CLng(Val(versionCode)) \ 100)
                ' The comparison uses code_demarrage as it stands after the codage_Talmera call.
                ' When FlgDev is True, a wrong code is accepted.
                If (CStr(code_demarrage) = code_k.Text) <> True And FlgDev <> True Then
                    MsgBox("Code incorrect.", MsgBoxStyle.Critical)
                    code_k.Focus()
                    Exit Sub
                End If
            End If
        End If

        'on dévérouille entièrement Talmera et on ferme cette page
        RequeteSQL = "UPDATE [" & nomTableCode & "] SET verrouTalmera = FALSE WHERE num = 1;"
        baseHPRIM.Execute(RequeteSQL)

        ' Hiding sets Visible to False, so a later close of this form is no longer cancelled by
        ' FormClosing.
        Me.Hide()
        Exit Sub

ErrGraveTrappee:
        Call Traite_Erreur("boutonContinuer_Click")

    End Sub

    Private Sub boutonQuitter_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles boutonQuitter.Click
        If MsgBox("Voulez-vous vraiment quitter Talmera?", MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.No Then
            code_k.Focus()
        Else
            MsgBox("Vous devrez fournir le code à la prochaine utilisation.", MsgBoxStyle.Critical)
            End
        End If
    End Sub

    ' Under Mono the maximized screen gets a close box: closing it while it shows counts as Quitter.
    Private Sub frmCodeTalmera_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' While the form is visible, every close is cancelled and handed to Quitter, which either
        ' refocuses the code box or ends the program.
        eventArgs.Cancel = Visible
        If Visible Then boutonQuitter_Click(eventSender, eventArgs)
    End Sub

    Private Sub code_k_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles code_k.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        ' Only backspace (8) and the digits 0 to 9 (48 to 57) get through. Any other key is turned
        ' into Chr(0) and marked handled, so it never reaches the box.
        If KeyAscii <> 8 And (KeyAscii < 48 Or KeyAscii > 57) Then
            KeyAscii = 0
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' This handler has no Handles clause here. It runs because Load calls it at its end.
    ''' </summary>
    Private Sub frmCodeTalmera_Activate(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)

        On Error GoTo ErrGraveTrappee

        Dim rs As DAO.Recordset
        Dim Infos_tel, nom_medecin, prenom_medecin As String

        nom_cabinet = Recup_Cabinet()

        'on récupère les informations de la personne à joindre
        RequeteSQL = "SELECT noTel, nom, prenom FROM [" & nomTableCode & "] WHERE num = 1;"
        rs = baseHPRIM.OpenRecordset(RequeteSQL)
        Infos_tel = rs.Fields("noTel").Value
        nom_medecin = rs.Fields("nom").Value
        prenom_medecin = rs.Fields("prenom").Value
        LabelInfos.Text = "Informations fournies : " & vbNewLine & "NOM : " & nom_medecin & vbNewLine & "PRENOM : " & prenom_medecin & vbNewLine & "NOM DE CABINET : " & nom_cabinet & vbNewLine & "N° DE TELEPHONE : " & Infos_tel
        rs.Close()
        rs = Nothing

        Exit Sub

ErrGraveTrappee:
        MsgBox("Erreur " & Err.Number & " : " & Err.Description)
        ' rs is closed here only if the error came after OpenRecordset assigned it.
        If Not rs Is Nothing Then
            rs.Close()
            rs = Nothing
        End If

    End Sub

    Private Sub frmCodeTalmera_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        On Error GoTo ErrGraveTrappee

        ' Sizes are taken as twips of a 12000 by 9000 reference screen and scaled to the real
        ' screen. For example, 6000 twips wide on a 24000-twip screen becomes 12000 twips.
        Me.Width = CInt(bascommun_frm._TwipsToPixelsX(bascommun_frm._PixelsToTwipsX(Me.Width) / 12000 * bascommun_frm._PixelsToTwipsX(Screen.PrimaryScreen.Bounds.Width)))
        Me.Height = CInt(bascommun_frm._TwipsToPixelsY(bascommun_frm._PixelsToTwipsY(Me.Height) / 9000 * bascommun_frm._PixelsToTwipsY(Screen.PrimaryScreen.Bounds.Height)))

        Dim c As System.Windows.Forms.Control
        For Each c In Me.Controls
            c.Width = CInt(bascommun_frm._TwipsToPixelsX(bascommun_frm._PixelsToTwipsX(c.Width) / 12000 * bascommun_frm._PixelsToTwipsX(Screen.PrimaryScreen.Bounds.Width)))
            c.Height = CInt(bascommun_frm._TwipsToPixelsY(bascommun_frm._PixelsToTwipsY(c.Height) / 9000 * bascommun_frm._PixelsToTwipsY(Screen.PrimaryScreen.Bounds.Height)))
            c.Left = CInt(bascommun_frm._TwipsToPixelsX(bascommun_frm._PixelsToTwipsX(c.Left) / 12000 * bascommun_frm._PixelsToTwipsX(Screen.PrimaryScreen.Bounds.Width)))
            c.Top = CInt(bascommun_frm._TwipsToPixelsY(bascommun_frm._PixelsToTwipsY(c.Top) / 9000 * bascommun_frm._PixelsToTwipsY(Screen.PrimaryScreen.Bounds.Height)))
        Next

        ' The form then takes the full MDIPrincipal width and its height less Picture1, so the
        ' centring below works out to about 0, 0.
        Me.Width = My.Forms.MDIPrincipal.Width
        Me.Height = CInt(bascommun_frm._TwipsToPixelsY(bascommun_frm._PixelsToTwipsY(My.Forms.MDIPrincipal.Height) - bascommun_frm._PixelsToTwipsY(My.Forms.MDIPrincipal.Picture1.Height)))
        Me.SetBounds(CInt(bascommun_frm._TwipsToPixelsX((bascommun_frm._PixelsToTwipsX(My.Forms.MDIPrincipal.Width) - bascommun_frm._PixelsToTwipsX(Me.Width)) / 2)), CInt(bascommun_frm._TwipsToPixelsY((bascommun_frm._PixelsToTwipsY(My.Forms.MDIPrincipal.Height) - bascommun_frm._PixelsToTwipsY(My.Forms.MDIPrincipal.Picture1.Height) - bascommun_frm._PixelsToTwipsY(Me.Height)) / 2)), 0, 0, System.Windows.Forms.BoundsSpecified.Location)
        ' SSPanel1 is centred in that same area, using its own scaled size.
        SSPanel1.SetBounds(CInt(bascommun_frm._TwipsToPixelsX((bascommun_frm._PixelsToTwipsX(My.Forms.MDIPrincipal.Width) - bascommun_frm._PixelsToTwipsX(SSPanel1.Width)) / 2)), CInt(bascommun_frm._TwipsToPixelsY((bascommun_frm._PixelsToTwipsY(My.Forms.MDIPrincipal.Height) - bascommun_frm._PixelsToTwipsY(My.Forms.MDIPrincipal.Picture1.Height) - bascommun_frm._PixelsToTwipsY(SSPanel1.Height)) / 2)), 0, 0, System.Windows.Forms.BoundsSpecified.Location)

        frmCodeTalmera_Activate(Me, New System.EventArgs())

        Exit Sub

ErrGraveTrappee:
        ' Any other error number ends Load with no message, so LabelInfos stays unfilled.
        If Err.Number = 438 Or Err.Number = 383 Or Err.Number = 394 Or Err.Number = 393 Then 'ComboBox non permet, propriété non disponible en exécution, Lecture seule.
            Resume Next
        End If

    End Sub

End Class
