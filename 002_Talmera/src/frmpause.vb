' Shows a waiting form that, on Load, rescales itself and each top-level control from a 12000 by
' 9000 twip design grid to the primary screen's size. It then paints its background and centres
' lmessage through the activate routine. The deactivate handler is empty. Load is the only caller
' of frmpause_Activate shown, so the centring uses the label size after rescaling.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
' rem *************************************************************************
' rem Nom     :  Frmpause.FRM  - Version 1.0
' rem
' rem Objet   : Pour faire patienter  l'utilisateur pendant
' rem           une mise a jour avec de nouvelles versoins
' rem           et nouvelles informations
' rem*********************************************************
''' <summary>
''' Maximized waiting form; timer_attente is disabled at design time and nothing here starts it.
''' </summary>
Friend Class frmpause
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' The offset is half the client-minus-label gap on each axis: a 9000-twip client and a
	''' 3000-twip label put the top at 3000 twips.
	''' </summary>
	Private Sub frmpause_Activate(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
		lmessage.Top = bascommun_frm._TwipsToPixelsY((bascommun_frm._PixelsToTwipsY(Me.ClientRectangle.Height) - bascommun_frm._PixelsToTwipsY(lmessage.Height)) / 2)
		lmessage.Left = bascommun_frm._TwipsToPixelsX((bascommun_frm._PixelsToTwipsX(Me.ClientRectangle.Width) - bascommun_frm._PixelsToTwipsX(lmessage.Width)) / 2)
	End Sub
	
	Private Sub frmpause_Deactivate(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Deactivate
	End Sub
	
	Private Sub frmpause_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		On Error GoTo Mauvaise_resolution
		' Adaptation à la résolution du moniteur
		Me.Width = bascommun_frm._TwipsToPixelsX(bascommun_frm._PixelsToTwipsX(Me.Width) / 12000 * bascommun_frm._PixelsToTwipsX(System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width))
		' Height uses 9000 as the reference, so a control 4500 twips tall on a screen 16200 twips
		' high becomes 8100 twips.
		Me.Height = bascommun_frm._TwipsToPixelsY(bascommun_frm._PixelsToTwipsY(Me.Height) / 9000 * bascommun_frm._PixelsToTwipsY(System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height))
		Dim objCtl As System.Windows.Forms.Control
		Dim objEnum As System.Collections.IEnumerator
		objEnum = Me.Controls.GetEnumerator()
		
		' Left and Top scale by the same ratios as the sizes, so the relative layout is kept. Only
		' Me.Controls is enumerated, so controls nested inside containers keep their sizes
		' relative to their parent.
		While objEnum.MoveNext()
			objCtl = CType(objEnum.Current, System.Windows.Forms.Control)
			objCtl.Width = bascommun_frm._TwipsToPixelsX(bascommun_frm._PixelsToTwipsX(objCtl.Width) / 12000 * bascommun_frm._PixelsToTwipsX(System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width))
			objCtl.Height = bascommun_frm._TwipsToPixelsY(bascommun_frm._PixelsToTwipsY(objCtl.Height) / 9000 * bascommun_frm._PixelsToTwipsY(System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height))
			objCtl.Left = bascommun_frm._TwipsToPixelsX(bascommun_frm._PixelsToTwipsX(objCtl.Left) / 12000 * bascommun_frm._PixelsToTwipsX(System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width))
			objCtl.Top = bascommun_frm._TwipsToPixelsY(bascommun_frm._PixelsToTwipsY(objCtl.Top) / 9000 * bascommun_frm._PixelsToTwipsY(System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height))
		End While
		
		' Disposes the enumerator when it supports IDisposable, as a For Each loop would do.
		If TypeOf objEnum Is System.IDisposable Then
			CType(objEnum, System.IDisposable).Dispose()
		End If
		Me.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0FFFF)
		
		' message centré
		frmpause_Activate(Me, New System.EventArgs())
		Exit Sub
Mauvaise_resolution: 
		' These error numbers resume after the failing statement so the rest of the layout still
		' runs. Other errors end Load, leaving the colour and centring unapplied.
		Select Case Err.Number
			Case 438, 383, 394, 393
				Resume Next
		End Select
	End Sub
End Class
