' Stretches the form and each of its controls on load, treating the design as a 12000 by 9000 twip
' screen: every width and left is divided by 12000 and multiplied by the primary screen width in
' twips, heights and tops likewise with 9000, so a control 6000 twips wide becomes half the screen
' wide. Only after this scaling does Load set the background color and call the Activate routine,
' which has no Handles clause and centres lmessage using the scaled sizes. Errors 438, 383, 394
' and 393 resume at the next statement; any other error ends Load.
Partial Friend Class frmvide
    Inherits System.Windows.Forms.Form
	
	Private Sub frmvide_Activate(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
		
		lmessage.Top = _TwipsToPixelsY((_PixelsToTwipsY(Me.ClientRectangle.Height) - _PixelsToTwipsY(lmessage.Height)) / 2)
		lmessage.Left = _TwipsToPixelsX((_PixelsToTwipsX(Me.ClientRectangle.Width) - _PixelsToTwipsX(lmessage.Width)) / 2)
		
	End Sub
	
	Private Sub frmvide_Deactivate(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Deactivate
    End Sub
	
	Private Sub frmvide_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

		On Error GoTo PresErr

		'----Controles du Formulaire----
		Me.Width = _TwipsToPixelsX(_PixelsToTwipsX(Me.Width) / 12000 * _PixelsToTwipsX(System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width))
		Me.Height = _TwipsToPixelsY(_PixelsToTwipsY(Me.Height) / 9000 * _PixelsToTwipsY(System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height))

		Dim Ctrl As System.Windows.Forms.Control
		For	Each Ctrl In Controls
			Ctrl.Width = _TwipsToPixelsX(_PixelsToTwipsX(Ctrl.Width) / 12000 * _PixelsToTwipsX(System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width))
			Ctrl.Height = _TwipsToPixelsY(_PixelsToTwipsY(Ctrl.Height) / 9000 * _PixelsToTwipsY(System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height))
			Ctrl.Left = _TwipsToPixelsX(_PixelsToTwipsX(Ctrl.Left) / 12000 * _PixelsToTwipsX(System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width))
			Ctrl.Top = _TwipsToPixelsY(_PixelsToTwipsY(Ctrl.Top) / 9000 * _PixelsToTwipsY(System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height))
		Next Ctrl	

		Me.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0FFFF)
		frmvide_Activate(Me, New System.EventArgs())
		Exit Sub
PresErr: 
		If Err.Number = 438 Or Err.Number = 383 Or Err.Number = 394 Or Err.Number = 393 Then Resume Next
		'----------------------------
	End Sub
End Class
