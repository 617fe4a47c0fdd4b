''' <summary>
''' Progress window whose cancel button simply closes the form.
''' </summary>
Public Class progressionReception

    Private Sub btAnnuler_Click(sender As Object, e As EventArgs) Handles btAnnuler.Click
        Me.Close()
    End Sub

End Class
