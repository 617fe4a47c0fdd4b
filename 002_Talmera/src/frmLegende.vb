' Legend window whose return button hides it, stores 2 in frmHPRIM2.Panellegende.Tag and then
' closes it; loading the form does no work.
Option Strict Off
Option Explicit On
Friend Class frmLegende
	Inherits System.Windows.Forms.Form
	
	Private Sub boutonRetour_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles boutonRetour.Click
		Me.Hide()
		frmHPRIM2.Panellegende.Tag = 2
		Me.Close()
	End Sub
	
	Private Sub frmLegende_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		On Error GoTo Error_Renamed
		Exit Sub
Error_Renamed: 
		' These four error numbers resume at the next statement; any other error reaches End Sub
		' and is dropped without being reported.
		If Err.Number = 438 Or Err.Number = 383 Or Err.Number = 394 Or Err.Number = 393 Then
			Resume Next
		End If
	End Sub
End Class
