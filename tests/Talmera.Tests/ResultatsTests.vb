''' <summary>
''' Les résultats HPRIM reçus (frmHPRIM2), du menu du programme lancé : la liste, le traitement d'un
''' résultat et de tous (dossier du patient, correspondances, écrans des inconnus), la consultation
''' et l'impression, l'effacement, la purge et les options. Fichiers de Data/hprim : RESUTEXT01.HPM,
''' deux messages (MARTIN Marie, connue, texte accentué, Glycémie connue et CRP inconnue ; DURAND Paul, inconnu),
''' resutext02.hpr en texte seul, RESUTEXT04.hpr tronqué.
''' </summary>
Public Class ResultatsTests

    ''' <summary>Une installation déverrouillée par le test, avec sa patiente, ses variables et les fichiers reçus.</summary>
    Private Shared Function Installation() As Programme
        Dim p As Programme = Ecran.Installer()
        p.Executer("hprim", "UPDATE tableCode SET verrouTalmera = 0, cabinet = 'Cabinet test', nom = 'Test', prenom = 'T' WHERE num = 1")
        p.Executer("basecom", "UPDATE medecin_base SET nom = 'DUPONT', prenom = 'Jean' WHERE num = 100; " &
            "INSERT INTO bio_base (num, nom, libelle_ordo, unite, num_forme, code, suivie, ""unique"", annule) VALUES (2, 'Glycémie', '0Glycémie', 'g/l', 2, 'GLY', -1, 0, 0)")
        p.Executer("basepat", "INSERT INTO patient_data (num, nom, nom_naissance, prenom, date_nais, annule) VALUES (2, 'MARTIN', 'MARTIN', 'Marie', '1976-04-14 00:00:00', 0)")
        For Each f As String In Directory.GetFiles(Path.Combine(Programme.Donnees(), "hprim"))
            File.Copy(f, Path.Combine(p.Dossier, "hprim", Path.GetFileName(f)))
        Next
        Return p
    End Function

    ''' <summary>Du lancement au menu, puis la tuile de consultation des résultats.</summary>
    Private Shared Sub Ouvrir(ByVal p As Programme)
        p.Lancer("Test T")
        Ecran.Menu()
        Ecran.Cliquer(Ecran.Voisines(Ecran.Trouver("Consultation des r", True))(0))
        Assert.True(Ecran.Attendre("Gestion HPRIM - Test T", 40))
        ' Le message d'attente disparaît quand le premier résultat est choisi.
        Ecran.Jusqua(Function() Ecran.Nombre("Recherche des résultats non traités...") = 0)
    End Sub

    ''' <summary>Les lignes que rend la requête, séparées par ;.</summary>
    Private Shared Function Lire(ByVal p As Programme, ByVal base As String, ByVal sql As String) As String
        Return String.Join(";", p.Lire(base, sql))
    End Function

    ''' <summary>Le texte de la vue texte qui vient de s'ouvrir (choisi en entier), copié par Ctrl+C.</summary>
    Private Shared Function VueTexte() As String
        Ecran.Touche("ctrl+c")
        Return Ecran.PressePapiers()
    End Function

    <Fact>
    Public Sub LaListeMontreChaqueMessageDesFichiersRecus()
        Using p As Programme = Installation()
            Ouvrir(p)
            ' Les deux messages du premier fichier, le texte seul, le fichier tronqué.
            Assert.True(Ecran.Attendre("4 résultat(s) non traité(s)."))
        End Using
    End Sub

    <Fact>
    Public Sub TraiterClasseLeResultatDansLeDossierEtLaBiologie()
        Using p As Programme = Installation()
            Ouvrir(p)
            Assert.True(Ecran.CliquerJusqua("Traiter", "Fichier resultat .."))
            Ecran.Cliquer(Ecran.Trouver("Fichier resultat .."))
            Ecran.Cliquer(Ecran.Trouver("Base de données"))
            Ecran.Cliquer(Ecran.Trouver("Continuer"))
            ' CRP n'est ni dans les correspondances ni dans bio_base : son écran, où on l'ignore.
            Assert.True(Ecran.Attendre("Variable inconnue :"))
            Ecran.Cliquer(Ecran.Trouver("Ignorer"))
            Ecran.Cliquer(Ecran.Trouver("OK"))
            ' Le programme écrit après les clics.
            Assert.True(Ecran.Jusqua(Function() Lire(p, "hprim", "SELECT messTraites2, CAST(traite AS INTEGER) FROM hprim") = "ON|0"))
            Assert.Equal("2|2|100|10/12/2026", Lire(p, "basepat", "SELECT num, num_patient, num_medecin, date_preleve FROM bio_data WHERE num > 1"))
            Assert.Equal("2|1.05|g/l", Lire(p, "basepat", "SELECT num_var, valeur, unite FROM BioLigneExamen WHERE id_exam = 2"))
            ' La valeur reçue est aussi dans les valeurs suivies : variable 402 (biologie, n° 2), examen 1302.
            Assert.Equal("2|402|1302|2026-12-10|1.05", Lire(p, "basevar", "SELECT num_patient, num_var, num_origine, date(date), valeur FROM var_data"))
            Assert.Equal("1|2|15", Lire(p, "basedocu", "SELECT num, num_patient, classe FROM docu_data"))
            Assert.StartsWith("P001" & vbCrLf & "MARTIN", File.ReadAllText(Path.Combine(p.Dossier, "basedoc", "1.txt")))
            Assert.True(File.Exists(Path.Combine(p.Dossier, "hprim", "RESUTEXT01.HPM.old")))
            ' Le traitement fini, la liste revient agrandie et devant ; Retour y rend le menu, agrandi et devant, qui répond.
            Assert.True(Ecran.Attendre("TALMERA - [Gestion HPRIM - Test T]"))
            Assert.True(Ecran.Jusqua(Function() Ecran.Devant("Gestion HPRIM - Test T")))
            Assert.True(Ecran.CliquerJusqua("Retour", "TALMERA - [Mode d'utilisation]"))
            Assert.True(Ecran.Jusqua(Function() Ecran.Devant("Mode d'utilisation")))
            Ecran.Cliquer(Ecran.Voisines(Ecran.Trouver("Consultation des r", True))(0))
            Assert.True(Ecran.Attendre("TALMERA - [Gestion HPRIM - Test T]"))
        End Using
    End Sub

    <Fact>
    Public Sub LaVueTexteDuTraitementMontreLeMessageTraite()
        Using p As Programme = Installation()
            Ouvrir(p)
            Assert.True(Ecran.CliquerJusqua("Traiter", "Vue Texte"))
            ' Le fichier du message traité, non le dernier fichier lu pour la liste (RESUTEXT04, sans accents).
            Assert.True(Ecran.CliquerJusqua("Vue Texte", "Tableau"))
            Assert.StartsWith("Glycémie à jeun", VueTexte())
            ' Retour rend l'écran du traitement, qui attend encore : Continuer y classe le résultat.
            Ecran.Cliquer(Ecran.Trouver("Retour"))
            Ecran.Cliquer(Ecran.Trouver("Fichier resultat .."))
            Ecran.Cliquer(Ecran.Trouver("Continuer"))
            Assert.True(Ecran.Jusqua(Function() Lire(p, "basedocu", "SELECT num, num_patient, classe FROM docu_data") = "1|2|15"))
        End Using
    End Sub

    <Fact>
    Public Sub ToutTraiterCreeLePatientInconnuEtClasseChaqueResultat()
        Using p As Programme = Installation()
            Ouvrir(p)
            Assert.True(Ecran.CliquerJusqua("Tout traiter", "Fichier resultat .."))
            For message As Integer = 1 To 4
                If message = 2 Then
                    ' DURAND Paul n'est pas dans le dossier : on confirme, il est créé. Un clic reçu pendant le chargement de
                    ' l'écran est défait par lui (choix d'un patient connu, sans patient choisi) : Créer le refuse d'un
                    ' message, que l'on ferme avant de recommencer.
                    For essai As Integer = 1 To 3
                        Ecran.Cliquer(Ecran.Trouver("Je confirme, ce patient est inconnu"))
                        Ecran.Cliquer(Ecran.Trouver("Créer"))
                        Assert.True(Ecran.Jusqua(Function() Ecran.Nombre("Fichier resultat ..") + Ecran.Nombre("OK") > 0))
                        If Ecran.Nombre("OK") = 0 Then Exit For
                        Ecran.Cliquer(Ecran.Trouver("OK", parent:="Talmera"))
                    Next
                End If
                Ecran.Cliquer(Ecran.Trouver("Fichier resultat .."))
                If message = 1 Then
                    ' Classé aussi en base : CRP, inconnue, devient une variable (frmdefvar1), puis le traitement reprend.
                    Ecran.Cliquer(Ecran.Trouver("Base de données"))
                    Ecran.Cliquer(Ecran.Trouver("Continuer"))
                    Ecran.Cliquer(Ecran.Trouver("Créer une nouvelle variable"))
                    Assert.True(Ecran.CliquerJusqua("Valider", "Création des variables "))
                    Ecran.Cliquer(Ecran.Trouver("Enregistrer", parent:="Création des variables"))
                    Ecran.Cliquer(Ecran.Trouver("Retour", parent:="Création des variables"))
                Else
                    Ecran.Cliquer(Ecran.Trouver("Continuer"))
                End If
            Next
            Assert.True(Ecran.Jusqua(Function() Lire(p, "basedocu", "SELECT count(*) FROM docu_data") = "4"))
            Assert.Equal("3|DURAND|Paul|1950-03-02|100", Lire(p, "basepat", "SELECT num, nom, prenom, date(date_nais), num_medecin FROM patient_data WHERE num > 2"))
            Assert.Equal("2;3;2;2", Lire(p, "basedocu", "SELECT num_patient FROM docu_data ORDER BY num"))
            Assert.Equal("3|CRP|mg/l", Lire(p, "basecom", "SELECT num, nom, unite FROM bio_base WHERE num > 2"))
            ' Traités, les messages vont à la liste des résultats traités, d'où ils se consultent encore.
            Assert.Equal("OO|OO|-1;O|O|-1;O|O|-1", Lire(p, "hprim", "SELECT messTraites2, prop2, CAST(traite AS INTEGER) FROM hprim ORDER BY numMess"))
            ' Le traitement fini, la liste revient agrandie.
            Assert.True(Ecran.Attendre("TALMERA - [Gestion HPRIM - Test T]"))
            Ecran.Cliquer(Ecran.Trouver("Résultats déjà traités"))
            Assert.True(Ecran.Attendre("4 résultat(s) traité(s)."))
            ' Le premier de la liste, choisi, se consulte.
            Ecran.Cliquer(Ecran.Trouver("Liste des Résultats"), 60, 50)
            Assert.True(Ecran.CliquerJusqua("Consulter", "Imprimer"))
            Assert.StartsWith("Glycémie à jeun", VueTexte())
            ' Les fenêtres répondent encore : du résultat à la liste, puis au menu.
            Ecran.Cliquer(Ecran.Trouver("Retour", parent:="Résultats"))
            Assert.True(Ecran.CliquerJusqua("Retour", "Mode d'utilisation"))
        End Using
    End Sub

    <Fact>
    Public Sub LesResultatsTraitesRemplissentUnEtatNulSelonLeNombreDeLeursMessages()
        Using p As Programme = Installation()
            Dim un As String = File.ReadAllText(Path.Combine(Programme.Donnees(), "hprim", "resutext02.hpr"), Text.Encoding.GetEncoding("iso-8859-1"))
            Dim deux As String = File.ReadAllText(Path.Combine(Programme.Donnees(), "hprim", "RESUTEXT01.HPM"), Text.Encoding.GetEncoding("iso-8859-1"))
            ' Un envoi d'un message, puis un de deux messages aux états consulté et patient connu nuls, puis un d'un message à l'état proposé nul.
            p.Executer("hprim", "INSERT INTO hprim (numMess, contenu, extension, traite, messTraites2, prop2, consulte2, pat_connu2) VALUES " &
                "(1, '" & un & "', 'hpr', -1, 'O', 'O', 'O', 'O'), (2, '" & deux & "', 'hpm', -1, 'OO', 'OO', NULL, NULL), (3, '" & un & "', 'hpr', -1, 'O', NULL, 'O', 'O')")
            Ouvrir(p)
            ' Le message du premier envoi et les deux du deuxième ; le troisième, non proposé, reste caché.
            Assert.True(Ecran.CliquerJusqua("Résultats déjà traités", "3 résultat(s) traité(s)."))
            Assert.Equal("O|O|O|O;OO|OO|NN|OO;O|N|O|O", Lire(p, "hprim", "SELECT messTraites2, prop2, consulte2, pat_connu2 FROM hprim ORDER BY numMess"))
        End Using
    End Sub

    <Fact>
    Public Sub ConsulterMontreLeTexteEtLeTableauEtImprime()
        Using p As Programme = Installation()
            Ouvrir(p)
            Assert.True(Ecran.CliquerJusqua("Consulter", "Imprimer"))
            ' Le texte libre du message, lu en ISO-8859-1.
            Assert.StartsWith("Glycémie à jeun : 1,05 g/l (5780 µmol/l)" & vbCrLf & "CRP : 12 mg/l", VueTexte())
            Ecran.Cliquer(Ecran.Trouver("Imprimer"))
            Dim impressions As String = Path.Combine(p.Dossier, "impressions")
            Ecran.Jusqua(Function() Directory.Exists(impressions) AndAlso Directory.GetFiles(impressions, "*.png").Length = 1)
            Assert.Single(Directory.GetFiles(impressions, "*.png"))
            ' Le fichier imprimé est effacé après l'impression.
            Assert.False(File.Exists(Path.Combine(p.Dossier, "imprim.hpm")))
            Ecran.Cliquer(Ecran.Trouver("Tableau"))
            Assert.True(Ecran.Attendre("1 / 2"))
            Ecran.Cliquer(Ecran.Trouver("Suiv >>"))
            Assert.True(Ecran.Attendre("2 / 2"))
            ' Le tableau et la vue texte se ferment ; la consultation suivante montre son patient, puis Traiter l'écran de traitement.
            Ecran.Cliquer(Ecran.Trouver("Retour", parent:="Résultats"))
            Ecran.Cliquer(Ecran.Trouver("Retour", parent:="Résultats"))
            Ecran.Touche("Down")
            Assert.True(Ecran.CliquerJusqua("Consulter", "Tableau"))
            Ecran.Cliquer(Ecran.Trouver("Tableau"))
            Assert.True(Ecran.Attendre("Prescription du 11/12/2026 pour DURAND Paul, né(e) le 02/03/1950"))
            Assert.True(Ecran.Attendre("1 / 1"))
            Ecran.Cliquer(Ecran.Trouver("Retour", parent:="Résultats"))
            Ecran.Cliquer(Ecran.Trouver("Retour", parent:="Résultats"))
            Ecran.Touche("Up")
            Assert.True(Ecran.CliquerJusqua("Traiter", "Continuer"))
        End Using
    End Sub

    <Fact>
    Public Sub EffacerPurgerEtLesOptionsDInsertion()
        Using p As Programme = Installation()
            File.SetLastWriteTime(Path.Combine(p.Dossier, "hprim", "resutext02.hpr"), Now.AddDays(-200))
            File.SetCreationTime(Path.Combine(p.Dossier, "hprim", "resutext02.hpr"), Now.AddDays(-200))
            Ouvrir(p)
            ' Le premier résultat est choisi à l'ouverture : son fichier est gardé en .old.
            Assert.True(Ecran.CliquerJusqua("Effacer", "Yes"))
            Ecran.Cliquer(Ecran.Trouver("Yes"))
            Ecran.Jusqua(Function() File.Exists(Path.Combine(p.Dossier, "hprim", "RESUTEXT01.HPM.old")))
            Assert.False(File.Exists(Path.Combine(p.Dossier, "hprim", "RESUTEXT01.HPM")))
            ' L'onglet Paramètres de la fenêtre agrandie.
            Ecran.Cliquer(Ecran.Trouver("TALMERA - [Gestion HPRIM - Test T]"), 723, 207)
            Ecran.Cliquer(Ecran.Trouver("insertion sous forme non structurée"))
            Assert.Contains("insert_non_structure=1", File.ReadAllText(Path.Combine(p.Dossier, "Talmera.ini")))
            ' La purge garde en .old les fichiers d'avant la date (trois mois par défaut).
            Ecran.Cliquer(Ecran.Trouver("Supprimer"))
            Ecran.Cliquer(Ecran.Trouver("Yes"))
            Ecran.Cliquer(Ecran.Trouver("OK"))
            Assert.True(File.Exists(Path.Combine(p.Dossier, "hprim", "resutext02.hpr.old")))
            Assert.True(File.Exists(Path.Combine(p.Dossier, "hprim", "RESUTEXT04.hpr")))
        End Using
    End Sub

End Class
