''' <summary>
''' La réception des résultats par modem, du menu (Réception point à point) à la liste des résultats :
''' frmChoixPorts2 cherche le modem, frmKermit_R2 tient la ligne et reçoit les paquets Kermit. Les lignes
''' sont des pty de socat que le contrôle MSComm ouvre par MSCOMM_PORT_n : COM1 ne répond pas (ce qu'on y
''' écrit se perd), COM2 mène au modem du laboratoire (Data/modem/modem.sh, qui répond aux commandes AT,
''' sonne, puis laisse C-Kermit envoyer un fichier par appel), COM3 n'existe pas.
''' </summary>
Public Class ModemTests

    ' Deux envois HPRIM, le second de deux messages : caractères accentués (8 bits) et suites de caractères répétés.
    Private Shared ReadOnly Envois As String() = {
        String.Join(vbCrLf, {"PAT001", "DUPONT", "Jean", "", "", "", "01/02/1960", "", "REF123", "15/03/2024", "LABO CENTRAL", "MARTIN Paul",
                             "Glycémie à jeun normale.", "****LAB****", "RES|Glycémie|GLY|N|1.05|g/l|0.70|1.10|||5.8|mmol/l|3.9|6.1", "****FIN****", "****FINFICHIER****", ""}),
        String.Join(vbCrLf, {"PAT002", "DURAND", "Marie", "", "", "", "05/06/1975", "", "REF124", "16/03/2024", "LABO CENTRAL", "MARTIN Paul",
                             "Numération sans particularité.", "****FIN****", "PAT003", "LEROY", "Paul", "", "", "", "12/12/1950", "", "REF125",
                             "16/03/2024", "LABO CENTRAL", "MARTIN Paul", "Ionogramme normal.", "****FIN****", "****FINFICHIER****", ""})}

    <Fact>
    Public Sub DeuxEnvoisDuLaboratoireArriventParLeModemDansLeDossierEtLaListe()
        Dim ansi As Text.Encoding = Text.Encoding.GetEncoding(1252)
        Dim modem As String = Path.Combine(Programme.Donnees(), "modem", "modem.sh")
        Dim lignes As New List(Of Process)
        Using p As Programme = Ecran.Installer()
            Try
                p.Executer("basepat", "INSERT INTO patient_data (num, nom, nom_naissance, prenom, date_nais, annule) VALUES " &
                    "(2, 'DURAND', 'DURAND', 'Marie', '1975-06-05 00:00:00', 0), (3, 'LEROY', 'LEROY', 'Paul', '1950-12-12 00:00:00', 0)")
                For i As Integer = 0 To 1
                    File.WriteAllText(Path.Combine(p.Dossier, "envoi" & i & ".hpr"), Envois(i), ansi)
                Next
                lignes.Add(Process.Start(New ProcessStartInfo("socat", "pty,link=" & p.Dossier & "/com2,rawer ""EXEC:bash " & modem & " " & p.Dossier & "/envoi0.hpr " & p.Dossier & "/envoi1.hpr"",pty,rawer,setsid,ctty") With {.UseShellExecute = False}))
                Demarrer(p, lignes)
                Ecran.Cliquer(Ecran.Voisines(Ecran.Trouver("Réception point à point"))(0))
                ' COM1 se tait deux secondes, COM2 répond, COM3 et les suivants, absents, sont passés.
                ' Un seul modem trouvé : l'écran de réception s'ouvre sans demander de choisir. Il ne prend le clic qu'une
                ' fois activé (agrandi, son message « initialisation du modem... » effacé).
                Dim connexion As IntPtr = Ecran.Trouver("Connexion")
                Assert.True(Ecran.Jusqua(Function() Ecran.Nombre("initialisation du modem...") = 0))
                Threading.Thread.Sleep(1500)
                Ecran.Cliquer(connexion)
                Dim dossier As String = Path.Combine(p.Dossier, "hprim")
                Ecran.Jusqua(Function() Directory.GetFiles(dossier, "RESUTEXT*").Length >= 2, 120)
                ' Après le second appel, la ligne est rouverte pour le suivant.
                Assert.True(Ecran.Attendre("Attente de réception d'un fichier...", 40))
                Dim recus As String() = Directory.GetFiles(dossier, "RESUTEXT*").OrderBy(Function(f) f).ToArray()
                Assert.Equal(2, recus.Length)
                For i As Integer = 0 To 1
                    Assert.Equal(ansi.GetBytes(Envois(i)), File.ReadAllBytes(recus(i)))
                Next
                Ecran.Cliquer(Ecran.Trouver("Arreter"))
                ' Le message « Fermeture de la connexion », au titre du programme.
                Assert.True(Ecran.AttendreNombre("Talmera", 1))
                Ecran.Touche("Return")
                ' Le menu revient agrandi, devant.
                Assert.True(Ecran.Attendre("TALMERA - [Mode d'utilisation]"))
                Assert.True(Ecran.Jusqua(Function() Ecran.Devant("Mode d'utilisation")))
                ' Les fichiers reçus, sans extension, sont listés message par message (réglages par défaut : pas de table).
                Ecran.Cliquer(Ecran.Voisines(Ecran.Trouver("Consultation des résultats"))(0))
                Assert.True(Ecran.Attendre("3 résultat(s) non traité(s).", 40))
                ' Le premier message du second envoi (DURAND Marie) est traité : l'envoi passe dans la table.
                Ecran.Cliquer(Ecran.Trouver("Liste des Résultats"), 60, 50)
                Ecran.Touche("Down")
                Assert.True(Ecran.CliquerJusqua("Traiter", "Fichier resultat .."))
                Ecran.Cliquer(Ecran.Trouver("Fichier resultat .."))
                Ecran.Cliquer(Ecran.Trouver("Continuer"))
                Assert.True(Ecran.Jusqua(Function() String.Join(";", p.Lire("hprim", "SELECT extension, messTraites2 FROM hprim")) = "hpm|ON"))
                ' Rouverte, la liste tient encore le second message (LEROY Paul, de la table) et le premier envoi.
                Assert.True(Ecran.CliquerJusqua("Retour", "TALMERA - [Mode d'utilisation]"))
                Ecran.Jusqua(Function() Ecran.Devant("Mode d'utilisation"))
                Ecran.Cliquer(Ecran.Voisines(Ecran.Trouver("Consultation des résultats"))(0))
                Assert.True(Ecran.Attendre("2 résultat(s) non traité(s).", 40))
                Assert.True(Ecran.CliquerJusqua("Traiter", "Prescription du 16/03/2024 pour LEROY Paul, né(e) le 12/12/1950"))
                Ecran.Cliquer(Ecran.Trouver("Fichier resultat .."))
                Ecran.Cliquer(Ecran.Trouver("Continuer"))
                Assert.True(Ecran.Jusqua(Function() String.Join(";", p.Lire("hprim", "SELECT messTraites2, CAST(traite AS INTEGER) FROM hprim")) = "OO|-1"))
            Finally
                Liberer(lignes)
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' Sans modem (COM1 se tait, les autres ports manquent), le message vient une seule fois ; revenu du menu,
    ''' l'écran cherche de nouveau.
    ''' </summary>
    <Fact>
    Public Sub SansModemLeMessageVientUneFoisEtLaRechercheSeRefaitAuRetour()
        Dim lignes As New List(Of Process)
        Using p As Programme = Ecran.Installer()
            Try
                Demarrer(p, lignes)
                For i As Integer = 1 To 2
                    Ecran.Cliquer(Ecran.Voisines(Ecran.Trouver("Réception point à point"))(0))
                    Assert.True(Ecran.AttendreNombre("Talmera", 1, 40))
                    Ecran.Touche("Return")
                    Assert.False(Ecran.AttendreNombre("Talmera", 1, 10))
                    Assert.True(Ecran.CliquerJusqua("Retour", "TALMERA - [Mode d'utilisation]"))
                Next
            Finally
                Liberer(lignes)
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' Réception point à point débloquée, COM1 muet ajouté aux lignes, COM1 à COM3 pris dans le dossier du programme,
    ''' puis le programme lancé jusqu'au menu.
    ''' </summary>
    Private Shared Sub Demarrer(ByVal p As Programme, ByVal lignes As List(Of Process))
        p.Executer("hprim", "UPDATE tableCode SET verrouTalmera = 0, verrouHPRIM = 0, nom = 'MARTIN', prenom = 'Paul', cabinet = 'Cabinet test' WHERE num = 1")
        p.Executer("basecom", "UPDATE medecin_base SET nom = 'MARTIN', prenom = 'Paul' WHERE num = 100")
        lignes.Add(Process.Start(New ProcessStartInfo("socat", "-u pty,link=" & p.Dossier & "/com1,rawer /dev/null") With {.UseShellExecute = False}))
        For n As Integer = 1 To 3
            Environment.SetEnvironmentVariable("MSCOMM_PORT_" & n, p.Dossier & "/com" & n)
        Next
        Threading.Thread.Sleep(1000)
        p.Lancer("MARTIN Paul")
        Ecran.Menu()
    End Sub

    Private Shared Sub Liberer(ByVal lignes As List(Of Process))
        For n As Integer = 1 To 3
            Environment.SetEnvironmentVariable("MSCOMM_PORT_" & n, Nothing)
        Next
        For Each l As Process In lignes
            l.Kill()
        Next
    End Sub

End Class
