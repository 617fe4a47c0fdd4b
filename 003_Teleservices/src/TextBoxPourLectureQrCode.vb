' Text box that paints a stretched picture over itself in place of its normal look; the picture
' loads once from the images folder and is shared by every instance.
Imports System.Windows.Forms

Public Class TextBoxPourLectureQrCode
	Inherits System.Windows.Forms.TextBox

	Private Shared imgLectQrCode As Image = Nothing

	Public Sub New()
		MyBase.New()
		MyClass.SetStyle(ControlStyles.UserPaint, True)
		MyClass.SetStyle(ControlStyles.SupportsTransparentBackColor, True)

		MyClass.ForeColor = Color.White
		MyClass.BackColor = Color.Transparent

		If imgLectQrCode Is Nothing Then
			If IO.File.Exists(Application.StartupPath & "\images\lectQrCode.PNG") Then imgLectQrCode = Image.FromFile(Application.StartupPath & "\images\lectQrCode.PNG")
		End If
	End Sub

	Protected Overrides Sub WndProc(ByRef e As Message)

		Const WM_PAINT As Integer = &HF

		' WM_PAINT is not passed to the base, so the image replaces text drawing; without the file
		' nothing is drawn.
		If e.Msg = WM_PAINT Then
			Using g As Graphics = Graphics.FromHwnd(MyClass.Handle)

				If imgLectQrCode IsNot Nothing Then
					g.DrawImage(imgLectQrCode, 0, 0, Me.Width, Me.Height)
				End If

			End Using
		Else
			MyBase.WndProc(e)
		End If
	End Sub
End Class
