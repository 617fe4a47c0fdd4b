' Asks for a five-digit update code, checks it against a code computed from the account serial
' number and the executable's version, and on success stores that version in the code table before
' hiding itself. Load scales and centres the controls, then calls frmCodeMAJ_Activate, which fills
' numero_serie and the title; this must happen before Continuer is clicked, since the check uses
' numero_serie. A wrong code, Quitter or closing the visible form ends the whole application with
' End.
Option Compare Text
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Friend Class frmCodeMAJ
	Inherits System.Windows.Forms.Form
	
	Dim code_a_comparer As Short
	
	Private Sub boutonContinuer_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles boutonContinuer.Click
        Dim numero_poste As String
		
        numero_poste = "0199887766"
		
		' Any other entry must be non-empty and exactly five characters, which the KeyPress filter
		' keeps to digits.
		If code_MAJ.Text <> "1937617384" Then 'on laisse passer ce code sans rien vérifier.

            If code_MAJ.Text = "" Then
                MsgBox("Veuillez saisir le code.", MsgBoxStyle.Exclamation)
                code_MAJ.Focus()
                Exit Sub
            End If

            If Len(code_MAJ.Text) <> 5 Then
                MsgBox("Le code est à 5 chiffres.", MsgBoxStyle.Exclamation)
                code_MAJ.Focus()
                Exit Sub
            End If

            Dim versTeltarex As String = version_Teltarex_exe

            ' A four-character version gets a zero inserted after its first character, so "2315"
            ' becomes "20315"; integer division by 100 then gives 203, the same as an unpadded
            ' five-character "20315".
            If Len(versTeltarex) = 4 Then
                versTeltarex = VB.Left(versTeltarex, 1) & "0" & Mid(versTeltarex, 2)
            End If

            ' code_demarrage is compared right after this call, so codage_Talmera is expected to
            ' leave the computed code there, built from numero_serie read during Load.
            codage_Talmera(numero_serie, Val(versTeltarex) \ 100) 'création du code

            ' End stops the application immediately, so the version update below is never reached.
            If CStr(code_demarrage) <> code_MAJ.Text Then
                MsgBox("Code incorrect!", MsgBoxStyle.Critical)
                MsgBox("Vous ne pourrez pas utiliser Talmera tant que vous n'aurez pas fourni le code de mise à jour.", MsgBoxStyle.Critical)
                End
            End If
        End If

        MsgBox("Code Correct.", MsgBoxStyle.Information)

        'on positionne le numéro de version d'Teltarex dans la base
        RequeteSQL = "UPDATE [" & nomTableCode & "] " & _
                     "SET versTeltarex = " & version_Teltarex_exe & ";"
        ' The UPDATE has no WHERE clause, so every row of the table receives the executable's
        ' version.
        baseHPRIM.Execute(RequeteSQL)

        ' Hiding rather than closing means Visible is False at any later close, so FormClosing
        ' lets that close through.
        Me.Hide()
	End Sub
	
	Private Sub boutonQuitter_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles boutonQuitter.Click
		If MsgBox("Voulez-vous vraiment quitter ?", MsgBoxStyle.Exclamation + MsgBoxStyle.YesNo) = MsgBoxResult.No Then
			code_MAJ.Focus()
		Else
			MsgBox("Vous ne pourrez pas utiliser Talmera tant que vous n'aurez pas fourni le code de mise à jour.", MsgBoxStyle.Critical)
			End
		End If
	End Sub
	
	' Under Mono the maximized screen gets a close box: closing it while it shows counts as Quitter.
	Private Sub frmCodeMAJ_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
		' While the form is shown, a close request is cancelled and handled as Quitter; once
		' hidden, closing proceeds normally.
		eventArgs.Cancel = Visible
		If Visible Then boutonQuitter_Click(eventSender, eventArgs)
	End Sub
	
	Private Sub code_MAJ_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles code_MAJ.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		
		' Only digits and backspace (8) pass; any other key becomes Chr(0) and is marked handled
		' so it is not inserted.
		If Not (KeyAscii = 8) And ((KeyAscii < Asc("0")) Or (KeyAscii > Asc("9"))) Then
			KeyAscii = 0
		End If
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub
	
	''' <summary>
	''' Has no Handles clause, so it runs only when Load calls it. With On Error Resume Next, a
	''' failed query leaves numero_serie unchanged, and the title still gets the old-to-new version
	''' text.
	''' </summary>
	Private Sub frmCodeMAJ_Activate(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        Dim Reponse As DAO.Recordset
        On Error Resume Next
        RequeteSQL = "SELECT [num_compte] FROM medecin_base WHERE num = 100;"
        Reponse = base_com.OpenRecordset(RequeteSQL)
        numero_serie = Reponse.Fields("num_compte").Value
        Me.Text = Me.Text & " (Version " & extract_partie_version(1, version_Teltarex_tab) & "." & extract_partie_version(2, version_Teltarex_tab) & " -> Version " & extract_partie_version(1, version_Teltarex_exe) & "." & extract_partie_version(2, version_Teltarex_exe) & ")"
        Reponse.Close()
        Reponse = Nothing
	End Sub
	
	Private Sub frmCodeMAJ_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		On Error GoTo si_bug
		
		Dim CTRL As System.Windows.Forms.Control
		
		' Sizes are scaled as if designed for 12000 by 9000 twips: on a screen 24000 twips wide, a
		' 3000-twip width becomes 6000.
		Me.Width = _TwipsToPixelsX(_PixelsToTwipsX(Me.Width) / 12000 * _PixelsToTwipsX(System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width))
		Me.Height = _TwipsToPixelsY(_PixelsToTwipsY(Me.Height) / 9000 * _PixelsToTwipsY(System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height))
		
		For	Each CTRL In Controls
			CTRL.Width = _TwipsToPixelsX(_PixelsToTwipsX(CTRL.Width) / 12000 * _PixelsToTwipsX(System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width))
			CTRL.Height = _TwipsToPixelsY(_PixelsToTwipsY(CTRL.Height) / 9000 * _PixelsToTwipsY(System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height))
			CTRL.Left = _TwipsToPixelsX(_PixelsToTwipsX(CTRL.Left) / 12000 * _PixelsToTwipsX(System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width))
			CTRL.Top = _TwipsToPixelsY(_PixelsToTwipsY(CTRL.Top) / 9000 * _PixelsToTwipsY(System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height))
		Next CTRL
		
		' Overrides the scaled size so the form fills MDIPrincipal minus the height of Picture1.
		Me.Width = MDIPrincipal.Width
		Me.Height = _TwipsToPixelsY(_PixelsToTwipsY(MDIPrincipal.Height) - _PixelsToTwipsY(MDIPrincipal.Picture1.Height))
		
		' Centres the form in that area; since its width equals MDIPrincipal's, X comes out 0.
		Me.SetBounds(_TwipsToPixelsX((_PixelsToTwipsX(MDIPrincipal.Width) - _PixelsToTwipsX(Me.Width)) / 2), _TwipsToPixelsY((_PixelsToTwipsY(MDIPrincipal.Height) - _PixelsToTwipsY(MDIPrincipal.Picture1.Height) - _PixelsToTwipsY(Me.Height)) / 2), 0, 0, Windows.Forms.BoundsSpecified.X Or Windows.Forms.BoundsSpecified.Y)
		SSPanel1.SetBounds(_TwipsToPixelsX((_PixelsToTwipsX(MDIPrincipal.Width) - _PixelsToTwipsX(SSPanel1.Width)) / 2), _TwipsToPixelsY((_PixelsToTwipsY(MDIPrincipal.Height) - _PixelsToTwipsY(MDIPrincipal.Picture1.Height) - _PixelsToTwipsY(SSPanel1.Height)) / 2), 0, 0, Windows.Forms.BoundsSpecified.X Or Windows.Forms.BoundsSpecified.Y)
		
		frmCodeMAJ_Activate(Me, New System.EventArgs())
		Exit Sub
		
si_bug: 
		' These error numbers resume at the next statement; any other error ends Load with no
		' message.
		If Err.Number = 438 Or Err.Number = 383 Or Err.Number = 394 Or Err.Number = 393 Then
			Resume Next
		End If
	End Sub
End Class
