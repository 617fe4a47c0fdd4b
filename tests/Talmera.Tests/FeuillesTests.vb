''' <summary>
''' Les fenêtres que le code ouvre et qu'aucun fichier ne tenait : l'aperçu du résultat en cours.
''' </summary>
Public Class FeuillesTests

    <Fact>
    Public Sub LApercuMontreLeResultatEnCoursLigneParLigne()
        ' Les lignes HPRIM finissent par CR, LF ou CRLF ; la TextBox ne passe à la ligne que sur CRLF.
        hprim.contenuFichierTemporaire = "H|^~\&|LABO" & vbCr & "P|1||DURAND^Marie" & vbLf & "OBX|1|NM|GLY" & vbCrLf & "L|1"
        Using f As New frmApercu
            f.Show()
            Assert.Equal(String.Join(vbCrLf, "H|^~\&|LABO", "P|1||DURAND^Marie", "OBX|1|NM|GLY", "L|1"), f.txtContenu.Text)
        End Using
    End Sub

End Class
