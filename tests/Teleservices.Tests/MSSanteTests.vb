' Drives accesMSSante's mailbox reception and directory lookup against a local secure-mail server
' built for each test from copied data files. The constructor climbs from the output folder to the
' mail data, copies the directory file and the mailbox's messages into a temporary tree, picks a
' free loopback port, starts the server there and writes an ini pointing the library at that port
' and at the test certificate. Each test first calls initialiserService with that ini and the
' callbacks it watches. Dispose stops the server and deletes the tree, so each test sees the
' mailbox as seeded.
Imports System.Net
Imports System.Net.Sockets
Imports DMPLibrary.Tools.CDAReader
Imports Teleservices

' The secure-mail jobs (receive a mailbox, look the doctor up in the directory) through accesMSSante, against the
' MSSanté stand-in (stubs/MSSanteServer) on 127.0.0.1, seeded with the run's messages (tests/Talmera.Tests/Data/mail).
Public Class MSSanteTests
    Implements IDisposable

    Private Const Boite As String = "medecin@cabinet.mssante.test"
    Private ReadOnly dossier As String = Path.Combine(Path.GetTempPath(), "mss_" & Path.GetRandomFileName())
    Private ReadOnly ini As String = Path.Combine(dossier, "Talmera.ini")
    ''' <summary>
    ''' Folder the library writes attachments into; the reception test counts its files, so it must
    ''' start empty.
    ''' </summary>
    Private ReadOnly recus As String = Path.Combine(dossier, "hprim")
    Private ReadOnly serveur As MSSanteServer.ServeurMSSante

    Public Sub New()
        Dim donnees As String = AppContext.BaseDirectory
        While Not Directory.Exists(Path.Combine(donnees, "tests", "Talmera.Tests", "Data", "mail"))
            donnees = Path.GetDirectoryName(donnees.TrimEnd(Path.DirectorySeparatorChar))
        End While
        donnees = Path.Combine(donnees, "tests", "Talmera.Tests", "Data", "mail")
        ' Layout handed to the server: one subfolder per mailbox address, with annuaire.xml at the
        ' root; only this one mailbox folder is created.
        Directory.CreateDirectory(Path.Combine(dossier, "boites", Boite))
        Directory.CreateDirectory(recus)
        File.Copy(Path.Combine(donnees, "mssante", "annuaire.xml"), Path.Combine(dossier, "boites", "annuaire.xml"))
        For Each f As String In Directory.GetFiles(Path.Combine(donnees, "mssante", Boite))
            File.Copy(f, Path.Combine(dossier, "boites", Boite, Path.GetFileName(f)))
        Next
        ' Port 0 lets the OS pick a free loopback port; the listener stops at once so the server
        ' can bind that number.
        Dim port As New TcpListener(IPAddress.Loopback, 0)
        port.Start()
        Dim numero As Integer = CType(port.LocalEndpoint, IPEndPoint).Port
        port.Stop()
        serveur = New MSSanteServer.ServeurMSSante(Path.Combine(dossier, "boites"), numero)
        serveur.Demarrer()
        File.WriteAllText(ini, "[MsSante]" & vbCrLf & "url=http://127.0.0.1:" & numero & "/" & vbCrLf &
                          "certificat=" & Path.Combine(donnees, "certificat-mssante.p12") & vbCrLf)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        serveur.Arreter()
        Directory.Delete(dossier, True)
    End Sub

    <Fact>
    Public Sub LaReceptionEcritChaquePieceJointeLaPasseAuLogicielEtMarqueLesMessagesLus()
        ' The attachment callback appends (message, attachment, bytes) in call order, so indexes 0
        ' and 1 below follow the library's delivery order.
        Dim recues As New List(Of Tuple(Of accesMSSante.messageMsSante, accesMSSante.pieceJointe, Byte()))
        Dim annonces As Integer = -1
        accesMSSante.initialiserService(ini, Sub(n) annonces = n, Nothing,
                                        Sub(ByRef m As accesMSSante.messageMsSante, ByRef pj As accesMSSante.pieceJointe, ByRef contenu() As Byte) recues.Add(Tuple.Create(m, pj, contenu)), Nothing)

        ' The return value, the announced count and the number of attachment callbacks all come to
        ' 2 for the seeded mailbox.
        Assert.Equal(2, accesMSSante.recevoirMessagesMSSante(Boite, recus, "1"))
        Assert.Equal(2, annonces)
        Assert.Equal(2, recues.Count)

        Dim hprim = recues(0)
        Assert.Equal("labo@labo.mssante.test", hprim.Item1.expediteur)
        Assert.Equal("Resultats MARTIN Marie", hprim.Item1.sujet)
        Assert.Equal("1", hprim.Item1.idPraticien)
        Assert.Equal(Path.Combine(recus, "MARTIN_Marie.hpr"), hprim.Item2.chemin)
        Dim lignes() As String = File.ReadAllLines(hprim.Item2.chemin)
        Assert.Equal("MARTIN", lignes(1))
        Assert.Contains("RES|Glycemie|GLY|N|5.2|mmol/l|3.9|5.8||F|0.94|g/l|0.70|1.05", lignes)

        Dim cda = recues(1)
        Assert.Equal("text/xml", cda.Item2.typeContenu)
        ' The bytes given to the callback must equal the file written under recus.
        Assert.Equal(cda.Item3, File.ReadAllBytes(cda.Item2.chemin))
        Dim document As CDAFile
        Using flux As New MemoryStream(cda.Item3)
            document = CDAFile.lireCDA(flux)
        End Using
        Assert.Equal("2760414750123", document.nirPatient)
        Assert.Contains(document.variables, Function(v) v.libelleVariable = "Glucose")

        ' A second reception returns 0 and writes no new file, because the first one marked both
        ' messages read.
        Assert.Equal(0, accesMSSante.recevoirMessagesMSSante(Boite, recus, "1"))
        Assert.Equal(2, Directory.GetFiles(recus).Length)
    End Sub

    <Fact>
    Public Sub UneBoiteInconnueEstSignaleeAuLogicielEtLeveUneErreur()
        Dim erreur As String = Nothing
        accesMSSante.initialiserService(ini, Nothing, Nothing, Nothing, Sub(s) erreur = s)
        ' An unknown mailbox throws, and the error callback gets the same text; no file is
        ' written.
        Dim ex = Assert.ThrowsAny(Of Exception)(Sub() accesMSSante.recevoirMessagesMSSante("inconnu@cabinet.mssante.test", recus, "1"))
        Assert.Contains("inconnu@cabinet.mssante.test", ex.Message)
        Assert.Equal(ex.Message, erreur)
        Assert.Empty(Directory.GetFiles(recus))
    End Sub

    <Fact>
    Public Sub LAnnuaireDonneLesAdressesDuMedecinDuCertificat()
        accesMSSante.initialiserService(ini, Nothing, Nothing, Nothing, Nothing)
        ' Every returned address carries the same national identifier, in the order the directory
        ' gives.
        Dim adresses = accesMSSante.rechercherMailsMedecin().ToList()
        Assert.Equal({"medecin@cabinet.mssante.test", "felix.cardio@hopital.mssante.test"}, adresses.Select(Function(a) a.mailMsSante))
        Assert.All(adresses, Sub(a) Assert.Equal("810000000011", a.IdentificationNationalePP))
        Assert.Equal("Cabinet du Marché", adresses(0).raisonSociale)
    End Sub

End Class
