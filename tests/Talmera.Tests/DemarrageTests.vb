''' <summary>
''' Le démarrage, du programme lancé (MDIPrincipal) jusqu'au menu (frmChoixUtil), à travers le
''' choix du médecin (frmNomMed) et ses verrous.
''' </summary>
Public Class DemarrageTests

    <Fact>
    Public Sub LInstallationLivreeSArreteAuCodeDEnregistrement()
        Using p As New Programme()
            p.Lancer()
            Assert.True(p.AttendreFenetre("CODE D'ENREGISTREMENT"))
            Threading.Thread.Sleep(2000)
            Assert.DoesNotContain("Mode d'utilisation", p.Fenetres())
        End Using
    End Sub

    <Fact>
    Public Sub UneInstallationDeverrouilleeVaDuChoixDuMedecinAuMenu()
        Using p As New Programme()
            p.Executer("hprim", "UPDATE tableCode SET verrouTalmera = 0, nom = 'MARTIN', prenom = 'Paul', cabinet = 'Cabinet des Lilas' WHERE num = 1")
            p.Lancer()
            Assert.True(p.AttendreFenetre("MARTIN Paul"))
            p.Touche("Return")
            ' Sans gestionnaire de fenêtres, la touche peut partir avant que la fenêtre ait le focus.
            If Not p.AttendreFenetre("Mode d'utilisation", 15) Then p.Touche("Return")
            Assert.True(p.AttendreFenetre("Mode d'utilisation"))
            Assert.Contains("DernierConnecté=MARTIN Paul", File.ReadAllText(Path.Combine(p.Dossier, "Talmera.ini"), Text.Encoding.GetEncoding(1252)))
        End Using
    End Sub

End Class
