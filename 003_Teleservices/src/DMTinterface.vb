''' <summary>
''' Shows the doctor's surname and first name passed to the constructor, and enables the transmit
''' button only while both checkboxes are checked, each checkbox handler re-testing both boxes.
''' </summary>
Public Class DMTinterface
    Sub New(nom_med As String, prenom_med As String)

        InitializeComponent()
        Me.TxtNomMedecin.Text = nom_med
        Me.TxtPrenomMedecin.Text = prenom_med

    End Sub

    Private Sub DMTinterface_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load


    End Sub

    Private Sub Check_Info_CheckedChanged(sender As Object, e As EventArgs) Handles Check_Info.CheckedChanged
        If Me.Check_Info.Checked And Me.Check_Confirm.Checked Then
            Me.btnTransmettre.Enabled = True
        Else
            Me.btnTransmettre.Enabled = False
        End If
    End Sub


    Private Sub Check_Confirm_CheckedChanged(sender As Object, e As EventArgs) Handles Check_Confirm.CheckedChanged
        ' Same test as the other handler, so the result does not depend on which box changed last.
        If Me.Check_Info.Checked And Me.Check_Confirm.Checked Then
            Me.btnTransmettre.Enabled = True
        Else
            Me.btnTransmettre.Enabled = False
        End If
    End Sub

    Private Sub GroupBox2_Enter(sender As Object, e As EventArgs) Handles GroupBox2.Enter

    End Sub
End Class
