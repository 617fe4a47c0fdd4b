' Asks for the cabinet name and writes it into row num = 1 of the table named by nomTableCode
' through baseHPRIM. On load, the form and every control are rescaled to the primary screen and
' the form is centred. The load routine then calls the activate routine, which stretches Shape1
' over the form and focuses the name box. Quitting without a name ends the whole program after a
' notice.
Option Strict Off
Option Explicit On
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Friend Class frmNomCab
    Inherits System.Windows.Forms.Form
    Private Sub boutonOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles boutonOK.Click

        ' Doubling each double quote escapes it inside the SQL string literal, so Le "Parc" is
        ' sent as Le ""Parc"".
        baseHPRIM.Execute("UPDATE [" & nomTableCode & "] SET cabinet = """ & Replace(nom_cab.Text, """", """""") & """ WHERE num = 1;")
        Me.Hide()
        Close()

    End Sub

    Private Sub boutonQuitter_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles boutonQuitter.Click

        ' Answering No keeps the dialog open. Yes shows a notice, and then End stops the whole
        ' application, not just this form.
        If MsgBox("Voulez-vous vraiment quitter sans donner de nom de cabinet?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question) = MsgBoxResult.No Then Return
        MsgBox("Lors de la prochaine utilisation, vous devrez indiquer le nom de votre cabinet.", MsgBoxStyle.Information)
        End

    End Sub

    Private Sub frmNomCab_Activate(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)

        ' Shape1 is moved to the top-left corner before it is stretched to the form's size.
        Shape1.SetBounds(0, 0, Shape1.Width, Shape1.Height)
        Shape1.Width = Width
        Shape1.Height = Height

        nom_cab.Focus()

    End Sub

    Private Sub frmNomCab_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        On Error GoTo ErrorHandler
        Dim i As Object
        ' Sizes are treated as designed for a 12000 x 9000 twip screen. For example, a form 6000
        ' twips wide on a 15360-twip-wide screen becomes 6000 / 12000 * 15360 = 7680 twips.
        Width = VB6.TwipsToPixelsX(VB6.PixelsToTwipsX(Width) / 12000 * VB6.PixelsToTwipsX(System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width))
        Height = VB6.TwipsToPixelsY(VB6.PixelsToTwipsY(Height) / 9000 * VB6.PixelsToTwipsY(System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height))
        ' Each control is accessed late-bound through Object, so a control without one of these
        ' properties raises an error that the handler skips.
        For Each i In Controls
            i.Width = VB6.TwipsToPixelsX(VB6.PixelsToTwipsX(i.Width) / 12000 * VB6.PixelsToTwipsX(System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width))
            i.Height = VB6.TwipsToPixelsY(VB6.PixelsToTwipsY(i.Height) / 9000 * VB6.PixelsToTwipsY(System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height))
            i.Left = VB6.TwipsToPixelsX(VB6.PixelsToTwipsX(i.Left) / 12000 * VB6.PixelsToTwipsX(System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width))
            i.Top = VB6.TwipsToPixelsY(VB6.PixelsToTwipsY(i.Top) / 9000 * VB6.PixelsToTwipsY(System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height))
        Next i
        ' Only X and Y are applied, so the zero width and height are ignored.
        SetBounds(VB6.TwipsToPixelsX((VB6.PixelsToTwipsX(System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width) - VB6.PixelsToTwipsX(Width)) / 2), VB6.TwipsToPixelsY((VB6.PixelsToTwipsY(System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height) - VB6.PixelsToTwipsY(Height)) / 2), 0, 0, System.Windows.Forms.BoundsSpecified.X Or System.Windows.Forms.BoundsSpecified.Y)

        ' The activate routine has no Handles clause, so it runs only through this call.
        frmNomCab_Activate(Me, New System.EventArgs())
        Exit Sub
ErrorHandler:
        Dim ErrorNumber As Object = Err.Number
        ' These error codes resume at the next statement. Any other error ends the load routine at
        ' that point.
        If ErrorNumber = 438 Or ErrorNumber = 383 Or ErrorNumber = 394 Or ErrorNumber = 393 Then Resume Next
    End Sub


End Class
