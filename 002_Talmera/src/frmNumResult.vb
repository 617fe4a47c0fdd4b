' Shows a message form that rescales itself and each of its top-level controls from a 12000 by
' 9000 twip design grid to the primary screen, then centres lmessage. Load calls the centring
' routine once the rescale is done. The public possibleContinue flag alternates on each Timer1
' tick and drops to False when the form closes.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Friend Class frmNumResult
	Inherits System.Windows.Forms.Form

	
	
	''' <summary>
	''' Starts False, flips on every Timer1 tick and is forced back to False in FormClosed.
	''' </summary>
	Public possibleContinue As Boolean
	
	''' <summary>
	''' Centres lmessage by taking half the gap between client area and label in twips. It has no
	''' Handles clause, so the call at the end of Load is what runs it.
	''' </summary>
	Private Sub frmNumResult_Activate(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
		
		lmessage.Top = bascommun_frm._TwipsToPixelsY((bascommun_frm._PixelsToTwipsY(Me.ClientRectangle.Height) - bascommun_frm._PixelsToTwipsY(lmessage.Height)) / 2)
		lmessage.Left = bascommun_frm._TwipsToPixelsX((bascommun_frm._PixelsToTwipsX(Me.ClientRectangle.Width) - bascommun_frm._PixelsToTwipsX(lmessage.Width)) / 2)
	End Sub
	
	Private Sub frmNumResult_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		On Error GoTo Mauvaise_resolution
		' Scales by screen width over 12000 twips: at 15 twips per pixel a 1920-pixel screen is
		' 28800 twips, so a 6000-twip form width becomes 14400 twips.
		Me.Width = bascommun_frm._TwipsToPixelsX(bascommun_frm._PixelsToTwipsX(Me.Width) / 12000 * bascommun_frm._PixelsToTwipsX(System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width))
		Me.Height = bascommun_frm._TwipsToPixelsY(bascommun_frm._PixelsToTwipsY(Me.Height) / 9000 * bascommun_frm._PixelsToTwipsY(System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height))
		Dim objCtl As System.Windows.Forms.Control
		Dim objEnum As System.Collections.IEnumerator
		objEnum = Me.Controls.GetEnumerator()
		
		While objEnum.MoveNext()
			objCtl = CType(objEnum.Current, System.Windows.Forms.Control)
			objCtl.Width = bascommun_frm._TwipsToPixelsX(bascommun_frm._PixelsToTwipsX(objCtl.Width) / 12000 * bascommun_frm._PixelsToTwipsX(System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width))
			objCtl.Height = bascommun_frm._TwipsToPixelsY(bascommun_frm._PixelsToTwipsY(objCtl.Height) / 9000 * bascommun_frm._PixelsToTwipsY(System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height))
			objCtl.Left = bascommun_frm._TwipsToPixelsX(bascommun_frm._PixelsToTwipsX(objCtl.Left) / 12000 * bascommun_frm._PixelsToTwipsX(System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width))
			objCtl.Top = bascommun_frm._TwipsToPixelsY(bascommun_frm._PixelsToTwipsY(objCtl.Top) / 9000 * bascommun_frm._PixelsToTwipsY(System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height))
		End While
		
		If TypeOf objEnum Is System.IDisposable Then
			CType(objEnum, System.IDisposable).Dispose()
		End If
		Me.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0FFFF)
		
		
		frmNumResult_Activate(Me, New System.EventArgs())
		Exit Sub
Mauvaise_resolution: 
		' The listed error numbers resume at the next statement, so one failing control does not
		' stop the rescale. Any other error reaches End Sub and skips the remaining steps.
		Select Case Err.Number
			Case 438, 383, 394, 393
				Resume Next
		End Select
	End Sub
	
	Private Sub frmNumResult_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
		possibleContinue = False
	End Sub
	
	
	
	Private Sub Timer1_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Timer1.Tick
		possibleContinue = Not possibleContinue
	End Sub
End Class
