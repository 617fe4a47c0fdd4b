' Checks an entered access code against a fixed value; a match sets the shared bFlagsuperUser
' flag, sets Tag to 1 and hides the form, while Quitter only hides it. On load, the form and its
' controls are rescaled from a 12000 by 9000 twip layout to the primary screen, then centred.
Option Compare Text
Friend Class frmCodeFENMENIA
	Inherits System.Windows.Forms.Form
	
	Private Sub bouton_OK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles bouton_OK.Click
		'------(jeu, 11 déc. 2003 15:48:40)-------------------------------------------
		If UCase(code_fenmenia.Text) <> "SUPERUSER_CODE_PLACEHOLDER" Then
			Call MsgBox("Code erronné.", MsgBoxStyle.Exclamation, Nothing)
			' A wrong code clears the box and refocuses it for another try, leaving the flag and
			' Tag untouched.
			code_fenmenia.Text = ""
			code_fenmenia.Focus()
			Exit Sub
		End If
		bFlagsuperUser = True
		' Tag 1 marks a successful entry; Quitter leaves Tag unchanged.
		Me.Tag = 1
		Me.Hide()
		'------------------------------------------------------------------------------
	End Sub
	
	Private Sub bouton_quitter_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles bouton_quitter.Click
		Me.Hide()
	End Sub
	
	Private Sub frmCodeFENMENIA_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		On Error GoTo ERR_Renamed
		Dim c As System.Windows.Forms.Control

		' At 15 twips per pixel, a 400 pixel width on a 1024 pixel screen becomes 6000/12000*15360
		' = 7680 twips, or 512 pixels.
		Me.Width = CInt(bascommun_frm._TwipsToPixelsX(bascommun_frm._PixelsToTwipsX(Me.Width) / 12000 * bascommun_frm._PixelsToTwipsX(System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width)))
		Me.Height = CInt(bascommun_frm._TwipsToPixelsY(bascommun_frm._PixelsToTwipsY(Me.Height) / 9000 * bascommun_frm._PixelsToTwipsY(System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height)))
		For Each c In Me.Controls
			c.Width = CInt(bascommun_frm._TwipsToPixelsX(bascommun_frm._PixelsToTwipsX(c.Width) / 12000 * bascommun_frm._PixelsToTwipsX(System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width)))
			c.Height = CInt(bascommun_frm._TwipsToPixelsY(bascommun_frm._PixelsToTwipsY(c.Height) / 9000 * bascommun_frm._PixelsToTwipsY(System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height)))
			c.Left = CInt(bascommun_frm._TwipsToPixelsX(bascommun_frm._PixelsToTwipsX(c.Left) / 12000 * bascommun_frm._PixelsToTwipsX(System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width)))
			c.Top = CInt(bascommun_frm._TwipsToPixelsY(bascommun_frm._PixelsToTwipsY(c.Top) / 9000 * bascommun_frm._PixelsToTwipsY(System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height)))
		Next c
		' Only Location is applied, so the scaled size is kept.
		Me.SetBounds(CInt(bascommun_frm._TwipsToPixelsX((bascommun_frm._PixelsToTwipsX(System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width) - bascommun_frm._PixelsToTwipsX(Me.Width)) / 2)), CInt(bascommun_frm._TwipsToPixelsY((bascommun_frm._PixelsToTwipsY(System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height) - bascommun_frm._PixelsToTwipsY(Me.Height)) / 2)), 0, 0, System.Windows.Forms.BoundsSpecified.Location)
		Exit Sub

ERR_Renamed: 
		Select Case Err.Number
			' These error numbers resume at the next statement; any other error ends the load
			' silently.
			Case 438, 383, 394, 393
				Resume Next
		End Select
	End Sub
End Class
