''' <summary>
''' Les verrous de licence tels qu'ils sont : code de démarrage, code de mise à jour, code superutilisateur,
''' mode démonstration. Chacun refuse un code vide et un code faux, et le programme reste verrouillé.
''' </summary>
Public Class LicenceTests

    ''' <summary>Avec le logiciel hôte : son dossier (teltarex.ini, les bases du programme) nommé dans [Options].</summary>
    Private Shared Function InstallationHote(ByVal compte As String, ByVal version As String) As Programme
        Dim p As Programme = Ecran.Installer()
        Dim hote As String = Path.Combine(p.Dossier, "teltarex")
        Directory.CreateDirectory(hote)
        File.WriteAllText(Path.Combine(hote, "teltarex.ini"), String.Join(vbCrLf, "[init]", "num_medecin=100", "[base]", "chemin_serveur=" & p.Dossier & "/", "chemin_local=" & p.Dossier & "/", ""))
        Dim ini As String = Path.Combine(p.Dossier, "Talmera.ini")
        File.WriteAllText(ini, File.ReadAllText(ini).Replace("[Options]" & vbCrLf, "[Options]" & vbCrLf & "chemin_teltarex=" & hote & vbCrLf))
        p.Executer("basecom", "UPDATE medecin_base SET nom = 'DUPONT', prenom = 'Jean', num_compte = '" & compte & "' WHERE num = 100")
        p.Executer("hprim", "UPDATE tableCode SET nom = 'DUPONT', prenom = 'Jean', cabinet = 'Cabinet test', VersTeltarex = '" & version & "' WHERE num = 1")
        Return p
    End Function

    ''' <summary>Un clic sur le bouton (la barre d'espace sans bouton), puis le message de refus fermé par Return.</summary>
    Friend Shared Sub Refus(Optional ByVal bouton As IntPtr = Nothing)
        Dim messages As Integer = Ecran.Nombre("Talmera")
        If bouton = IntPtr.Zero Then Ecran.Touche("space") Else Ecran.Cliquer(bouton)
        Assert.True(Ecran.AttendreNombre("Talmera", messages + 1))
        Ecran.Touche("Return")
    End Sub

    ''' <summary>
    ''' La case de fermeture que Mono donne à l'écran de code agrandi, en haut à droite de la fenêtre principale
    ''' agrandie : elle vaut Quitter (Oui, puis le message, fermés par Return), et le programme s'arrête.
    ''' </summary>
    Private Shared Sub Fermer(ByVal p As Programme, ByVal titre As String)
        Ecran.Agrandir("TALMERA - [" & titre & "]")
        Dim messages As Integer = Ecran.Nombre("Talmera")
        Ecran.Cliquer(Ecran.Trouver("TALMERA - [" & titre & "]"), 1272, 8)
        Assert.True(Ecran.AttendreNombre("Talmera", messages + 1))
        Ecran.Touche("Return")
        Threading.Thread.Sleep(1500)
        Ecran.Touche("Return")
        Assert.True(Ecran.AttendreFin(p))
    End Sub

    <Fact>
    Public Sub LeCodeDeDemarrageRefuseUnCodeVideEtUnCodeFauxEtSaFermetureArreteLeProgramme()
        Using p As Programme = Ecran.Installer()
            p.Lancer("CODE D'ENREGISTREMENT")
            Refus(Ecran.Trouver("Continuer"))
            Ecran.Taper("12345")
            Refus(Ecran.Trouver("Continuer"))
            Assert.True(Ecran.Attendre("CODE D'ENREGISTREMENT"))
            Assert.False(Ecran.Attendre("Mode d'utilisation", 3))
            Fermer(p, "CODE D'ENREGISTREMENT")
            Assert.Equal("True", p.Lire("hprim", "SELECT verrouTalmera FROM tableCode WHERE num = 1")(0))
        End Using
    End Sub

    ''' <summary>Fermé, l'écran de mise à jour n'enregistre rien : le code est redemandé au démarrage suivant.</summary>
    <Fact>
    Public Sub LeCodeDeMiseAJourResteDemandeApresFermetureRefuseUnCodeVideEtArreteLeProgrammeSurUnCodeFaux()
        Using p As Programme = InstallationHote("4711", "20000")
            p.Lancer("MISE A JOUR DE TALMERA (Version 2.0 -> Version 1.0)")
            Fermer(p, "MISE A JOUR DE TALMERA (Version 2.0 -> Version 1.0)")
            Assert.Equal("20000", p.Lire("hprim", "SELECT VersTeltarex FROM tableCode WHERE num = 1")(0))
            p.Lancer("MISE A JOUR DE TALMERA (Version 2.0 -> Version 1.0)")
            Refus(Ecran.Trouver("Continuer"))
            Ecran.Taper("12345")
            ' Un code faux : un second message, puis le programme s'arrête.
            Refus(Ecran.Trouver("Continuer"))
            Threading.Thread.Sleep(1500)
            Ecran.Touche("Return")
            Assert.True(Ecran.AttendreFin(p))
            Assert.Equal("20000", p.Lire("hprim", "SELECT VersTeltarex FROM tableCode WHERE num = 1")(0))
        End Using
    End Sub

    <Fact>
    Public Sub UnCompteDeDemonstrationArreteLeProgramme()
        Using p As Programme = InstallationHote("démo", "10000")
            p.Executer("hprim", "UPDATE tableCode SET verrouTalmera = 0 WHERE num = 1")
            p.Lancer("TALMERA")
            ' Le message du mode démonstration est fermé par son bouton OK (sans gestionnaire de fenêtres, le focus
            ' clavier peut être ailleurs) ; le programme s'arrête avant le choix du médecin.
            For i As Integer = 1 To 15
                Assert.False(Ecran.Attendre("NOM D'UTILISATEUR :", 2))
                If Ecran.Nombre("OK") > 0 Then Ecran.Cliquer(Ecran.Trouver("OK"))
                If Ecran.AttendreFin(p, 2) Then Exit For
            Next
            Assert.True(Ecran.AttendreFin(p, 1))
        End Using
    End Sub

    <Fact>
    Public Sub LeCodeSuperUtilisateurRefuseUnCodeVideEtUnCodeFaux()
        Using p As Programme = InstallationHote("4711", "10000")
            p.Executer("hprim", "UPDATE tableCode SET verrouTalmera = 0 WHERE num = 1")
            p.Lancer("DUPONT Jean")
            Ecran.Cliquer(Ecran.Trouver("DUPONT Jean"))
            Ecran.Touche("ctrl+a")
            Ecran.Taper("FENMENIA")
            Assert.True(Ecran.CliquerJusqua("OK", "CODE FENMENIA :", "TALMERA"))
            ' La case du code, puis les deux boutons sans texte : valider à gauche, quitter à droite.
            Dim controles As List(Of IntPtr) = Ecran.Voisines(Ecran.Trouver("CODE FENMENIA :"))
            Refus(controles(1))
            Ecran.Cliquer(controles(0))
            Ecran.Taper("abcde")
            Refus(controles(1))
            Ecran.Cliquer(controles(2))
            Assert.False(Ecran.Attendre("CODE FENMENIA :", 3))
            Assert.True(Ecran.Attendre("NOM D'UTILISATEUR :"))
            Assert.False(Ecran.Attendre("Mode d'utilisation", 3))
        End Using
    End Sub

End Class
