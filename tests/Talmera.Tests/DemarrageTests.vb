''' <summary>
''' Le démarrage, du programme lancé (MDIPrincipal) jusqu'au menu (frmChoixUtil), à travers le
''' choix du médecin (frmNomMed) et ses verrous.
''' </summary>
Public Class DemarrageTests

    <Fact>
    Public Sub LInstallationLivreeSArreteAuCodeDEnregistrement()
        Using p As New Programme()
            p.Lancer("CODE D'ENREGISTREMENT")
            Threading.Thread.Sleep(2000)
            Assert.DoesNotContain("Mode d'utilisation", Ecran.Titres())
        End Using
    End Sub

    <Fact>
    Public Sub UneInstallationDeverrouilleeVaDuChoixDuMedecinAuMenu()
        Using p As New Programme()
            p.Executer("hprim", "UPDATE tableCode SET verrouTalmera = 0, nom = 'MARTIN', prenom = 'Paul', cabinet = 'Cabinet des Lilas' WHERE num = 1")
            p.Lancer("MARTIN Paul")
            ' Sans gestionnaire de fenêtres, le focus clavier peut être ailleurs : on clique sur OK.
            Assert.True(Ecran.CliquerJusqua("OK", "Mode d'utilisation", "TALMERA"))
            ' Le choix fait, son écran ne reste pas derrière le menu.
            Assert.True(Ecran.Jusqua(Function() Ecran.Nombre("NOM D'UTILISATEUR :") = 0))
            Assert.Contains("DernierConnecté=MARTIN Paul", File.ReadAllText(Path.Combine(p.Dossier, "Talmera.ini"), Text.Encoding.GetEncoding(1252)))
        End Using
    End Sub

    <Fact>
    Public Sub UnMedecinSansPrenomEstProposeAuChoix()
        ' Le seul médecin, celui de tableCode, n'a pas de prénom : il est proposé sous son nom.
        Using p As New Programme()
            p.Executer("hprim", "UPDATE tableCode SET verrouTalmera = 0, nom = 'MARTIN', prenom = NULL, cabinet = 'Cabinet des Lilas' WHERE num = 1")
            p.Lancer("MARTIN ")
        End Using
    End Sub

End Class
