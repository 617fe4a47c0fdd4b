' Runs the teleservice library's e-prescription, identity, attending-doctor, rights, card,
' QR-code, directory and trace-mail jobs against loopback servers started once for the whole
' collection. ServeursTeleservices, shared through the xUnit collection fixture, makes a
' practitioner certificate with openssl. It writes the card file that TLSI_CARTES names and the
' servers' seed data, and starts the teleservice and SMTP servers on free ports. It then writes
' the host's ini files and fills the library's card and patient globals before building the
' teleservice structure from them. Tests either call library entry points directly or build a WCF
' client, let preparer attach the identity headers and call the server themselves. All of them
' share that global state, which is why they sit in one collection instead of running in parallel.
Imports System.Net
Imports System.Net.Sockets
Imports System.ServiceModel
Imports System.Windows.Forms
Imports Teleservices
Imports Teleservices.ePrescriptionService
Imports TeleservicesServer

' The teleservice jobs through the library's own code, as a host calls them, against the
' loopback stand-ins (stubs/TeleservicesServer). The run's input is made here: a test CPS (openssl) and the card
' file the card stand-ins read, the servers' seed data, the host's ini settings, a directory extraction, last
' week's trace file with a test encryption certificate and its revocation list.
<CollectionDefinition("Téléservices")>
Public Class CollectionTeleservices
    Implements ICollectionFixture(Of ServeursTeleservices)
End Class

''' <summary>
''' xUnit builds one instance before the collection's first test and disposes it after the last, so
''' the servers, the folder and the globals set in New last across tests.
''' </summary>
Public Class ServeursTeleservices
    Implements IDisposable

    ''' <summary>
    ''' Root for every generated file: certificates, card file, seed data, ini files, mails, the
    ''' directory zip and the copied example program.
    ''' </summary>
    Public ReadOnly Dossier As String = Path.Combine(Path.GetTempPath(), "tls_" & Path.GetRandomFileName())
    Public ReadOnly Serveur As ServeurTeleservices
    Public ReadOnly Smtp As ServeurSmtp
    ''' <summary>
    ''' Written into the card file, the server seed and the Vitale globals alike, so card reads,
    ''' rights and identity lookups agree.
    ''' </summary>
    Public Const Nir As String = "1800175123456", Cle As String = "60"

    ''' <summary>
    ''' Port 0 makes the OS choose a free loopback port; the listener is stopped so the server built
    ''' next can bind that number.
    ''' </summary>
    Private Shared Function portLibre() As Integer
        Dim ecoute As New TcpListener(IPAddress.Loopback, 0)
        ecoute.Start()
        portLibre = CType(ecoute.LocalEndpoint, IPEndPoint).Port
        ecoute.Stop()
    End Function

    ''' <summary>
    ''' Runs in Dossier, so relative names such as cps.key land there; stderr is drained before
    ''' waiting so a full pipe cannot block the child, and a non-zero exit throws with the
    ''' arguments.
    ''' </summary>
    Public Sub openssl(arguments As String)
        Using p As Process = Process.Start(New ProcessStartInfo("openssl", arguments) With {.UseShellExecute = False, .WorkingDirectory = Dossier, .RedirectStandardError = True})
            p.StandardError.ReadToEnd()
            p.WaitForExit()
            If p.ExitCode <> 0 Then Throw New Exception("openssl " & arguments)
        End Using
    End Sub

    Public Sub New()
        ' Sets the default culture for new threads, including ones the library starts; each test
        ' class also sets its current thread's culture.
        Globalization.CultureInfo.DefaultThreadCurrentCulture = New Globalization.CultureInfo("fr-FR")
        Directory.CreateDirectory(Dossier)
        ' Self-signed, two-day certificate named by the practitioner's identifier, with an
        ' extension passed verbatim; exported next as PKCS#12 with password 'test', matching the
        ' card file's certificat and motDePasse.
        openssl("req -x509 -newkey rsa:2048 -nodes -keyout cps.key -out cps.crt -days 2 -subj /CN=899900000010 -addext 1.2.250.1.71.1.2.7=DER:0A:01:0A")
        openssl("pkcs12 -export -legacy -in cps.crt -inkey cps.key -out cps.p12 -passout pass:test")
        ' Both readers are listed, the practitioner card holds code '1234' (the card test also
        ' tries a wrong one), and the Vitale counter 3 is what that test expects back.
        File.WriteAllText(Path.Combine(Dossier, "cartes.xml"),
            "<cartes><lecteur>Lecteur CPS</lecteur><lecteur>Lecteur Vitale</lecteur>" &
            "<cps codePorteur='1234' certificat='cps.p12' motDePasse='test' typeId='8' id='99900000010' cle='0' nom='MARTIN' prenom='CLAIRE' facturation='099123456' cleFacturation='1' specialite='01' finess='' />" &
            "<vitale compteur='3' numeroSerie='31415926' nir='" & Nir & "' cle='" & Cle & "' regime='01' caisse='751' centre='0001'>" &
            "<beneficiaire nom='DUPONT' prenom='JEAN' dateNaissance='198001150000' rang='1' nir='' cle='' qualite='0' /></vitale></cartes>")
        ' Set before the first card call below, which finds the card file through this variable.
        Environment.SetEnvironmentVariable("TLSI_CARTES", Path.Combine(Dossier, "cartes.xml"))
        ' One identity and one rights entry, both keyed on Nir and Cle; the INS and rights tests
        ' ask for another sex or another number to get the negative answers.
        File.WriteAllText(Path.Combine(Dossier, "teleservices.xml"),
            "<teleservices><identite nir='" & Nir & "' cle='" & Cle & "' nomNaissance='DUPONT' prenoms='JEAN PIERRE' sexe='M' dateNaissance='1980-01-15' lieuNaissance='75056' oid='1.2.250.1.213.1.4.8' />" &
            "<droits nir='" & Nir & "' cle='" & Cle & "' nom='DUPONT' prenom='JEAN' dateNaissance='19800115' rang='1' qualite='0' /></teleservices>")
        ' Each server gets its own free port; Serveur.Adresse and Smtp.Port are read below to
        ' point the ini files at them.
        Serveur = New ServeurTeleservices(portLibre(), Path.Combine(Dossier, "teleservices.xml"))
        Serveur.Demarrer()
        Smtp = New ServeurSmtp(portLibre(), Path.Combine(Dossier, "mails"))
        Smtp.Demarrer()

        ' The host's settings and its card read (practitioner 8 99900000010, patient on the Vitale card).
        tcecini = Path.Combine(Dossier, "tcec.ini")
        ' The directory URL names a zip that does not exist yet; the directory test writes it
        ' before loading.
        File.WriteAllText(tcecini, "[general]" & vbCrLf & "urlTeleservices=" & Serveur.Adresse & vbCrLf &
                          "urlAnnuaireSante=file://" & Path.Combine(Dossier, "PS_LibreAcces.zip") & vbCrLf)
        fisisv32ini = Path.Combine(Dossier, "fisisv32.ini")
        ' Mail settings for the trace job; the SMTP server stores what it receives under
        ' Dossier/mails, which that test reads back.
        File.WriteAllText(fisisv32ini, "[ToutPraticien]" & vbCrLf & "mailAddr=cabinet@exemple.test" & vbCrLf & "SmtpServer=127.0.0.1" & vbCrLf & "Smtpport=" & Smtp.Port & vbCrLf)
        iprotocole = 2
        basePath = Dossier
        ' Fetches both reader names into G_resCPS and G_resVitale, then reads the practitioner
        ' card with the right holder code.
        getDefaultCards(G_resCPS, G_resVitale)
        lireCartePS(G_resCPS, G_resVitale, "1234")
        ' Fields a card read would supply: identifier type, number, key, surname and first name at
        ' 1 to 5, billing number and key at 8 and 9 of a 20-slot block.
        bloc1cps = New Structures_publiques_services.SSVBloc With {.Fields = {"", "8", "99900000010", "0", "MARTIN", "CLAIRE"}}
        situcps(0) = New Structures_publiques_services.SSVBloc With {.Fields = New String(19) {}}
        situcps(0).Fields(8) = "099123456" : situcps(0).Fields(9) = "1"
        ' Positions into the blocks below: number, key and serial at 1 to 3 of VITALE.assure;
        ' surname, first name, birth date and rank at 1 to 4 of VITALE.benef(1). Index 0 stays
        ' blank in each block.
        VITALE_NUMERO_IMMAT = 1 : VITALE_CLE_MATRICULE = 2 : VITALE_NUMERO_SERIE = 3 : VITALE_NOM_PATRO = 1 : VITALE_PRENOM = 2 : VITALE_DATE_NAISSANCE = 3 : VITALE_RANG_GEMELLAIRE = 4
        VITALE.Initialize()
        VITALE.assure = New Structures_publiques_services.SSVBloc With {.Fields = {"", Nir, Cle, "31415926"}}
        VITALE.benef(1) = New Structures_publiques_services.SSVBloc With {.Fields = {"", "DUPONT", "JEAN", "198001150000", "1", "", "", "", ""}}
        ' benec = 1 points at the only beneficiary filled; preparer passes it again.
        benec = 1
        ' Reads the Vitale counter and presence; vitale_presente is True only for presence state
        ' 1.
        Fisisv32Dll.LireCompteurCarte(G_resVitale, 2, CVcompteur, CVetatpresence, CVetattension)
        vitale_presente = (CVetatpresence = 1)
        ' Built last, once every card and beneficiary global above is set.
        initialiserServiceDeStructure(initialiserStructureTeleservice(benec, False))
    End Sub

    ''' <summary>The text of the message box that action opens, which is closed at once.</summary>
    Public Shared Function messageDe(action As Action) As String
        ' A Windows Forms timer ticks on the thread running the message loop, so it still fires
        ' while a modal box opened by action waits; each tick closes any open box and keeps its
        ' text.
        Dim texte As String = Nothing
        Dim minuterie As New Timer With {.Interval = 200}
        AddHandler minuterie.Tick, Sub()
                                       For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
                                           If f.GetType().Name.Contains("MessageBox") Then
                                               ' The text comes from the form's non-public
                                               ' msgbox_text field by reflection; texte stays
                                               ' Nothing when no box opens, which the trace test
                                               ' asserts.
                                               texte = CStr(f.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f))
                                               f.Close()
                                           End If
                                       Next
                                   End Sub
        minuterie.Start()
        action()
        ' Disposed once action returns, so no later box is closed by it.
        minuterie.Dispose()
        Return texte
    End Function

    ''' <summary>The identity headers a host builds for a call that it makes itself through a proxy.</summary>
    Public Shared Sub preparer(endpoint As Description.ServiceEndpoint, useVitale As Boolean)
        ' Rebuilt on each call so the headers follow the current globals.
        initialiserServiceDeStructure(initialiserStructureTeleservice(benec, False))
        ' Joins type with key, type with national id, and pads the serial with zeros to 12
        ' characters; the call must return True before any request is made.
        Assert.True(common_service_initialization(endpoint, useVitale, identifiant_Type & cle_Identifiant_Type, code_specialite, type_Id_National & id_National,
                                                  numserie.PadLeft(12, "0"c), CVcompteur, G_resCPS, G_resVitale))
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Both servers stop before the folder they read and write is deleted.
        Serveur.Arreter()
        Smtp.Arreter()
        Directory.Delete(Dossier, True)
    End Sub
End Class

''' <summary>
''' Joins the collection, so the constructor receives the shared fixture instead of starting servers
''' per test.
''' </summary>
<Collection("Téléservices")>
Public Class TeleservicesServeursTests
    Private ReadOnly f As ServeursTeleservices

    Public Sub New(fixture As ServeursTeleservices)
        f = fixture
        ' The program's culture: the library writes and reads its search dates as dd/MM/yyyy.
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("fr-FR")
    End Sub

    ''' <summary>
    ''' One-line product prescription dated now; the caller picks the number so the duplicate test
    ''' can reuse one.
    ''' </summary>
    Private Shared Function ordonnance(numero As String, molecule As String) As SE_CREEREPRESCR_SE_CREEREPRESCR
        Return New SE_CREEREPRESCR_SE_CREEREPRESCR With {.VersionNorme = "03.00",
            .PRESCRIPTION = {New PRESCRIPTION_SE_CREEREPRESCR With {.Numero = numero, .Date = Now, .DateSpecified = True, .Type = TypePrescription_PRODUITS_SANTE, .NbLignes = "1",
                .CONTENUPRESCRIPTION = New CONTENUEPRESCRIPTION With {.LIGMEDICAMENTEUX = {New LIGMEDICAMENTEUX_SE_CREEREPRESCR With {.NumLigne = "1", .Molecules = molecule, .Posologie = "1 matin"}}}}},
            .PATIENT = New PATIENT_SE_CREEREPRESCR With {.Prenom = "JEAN", .DateNai = "1980-01-15"}}
    End Function

    ''' <summary>
    ''' statutEPresc is polled every 50 ms for at most 60 s until it leaves EnCoursDExecution, then
    ''' must be Succès.
    ''' </summary>
    Private Shared Sub creer(presc As SE_CREEREPRESCR_SE_CREEREPRESCR)
        AppelerCreerEPrescription(Now, Nothing, presc)
        Dim fin As Date = Now.AddSeconds(60)
        While statutEPresc = statutEPrescType.EnCoursDExecution And Now < fin
            Threading.Thread.Sleep(50)
        End While
        Assert.Equal(statutEPrescType.Succès, statutEPresc)
    End Sub

    ''' <summary>
    ''' Finds the prescription by its numero attribute in the server's in-memory data; Nothing when
    ''' absent.
    ''' </summary>
    Private Function prescriptionServeur(numero As String) As XElement
        Return f.Serveur.Donnees.Elements("prescription").FirstOrDefault(Function(p) CStr(p.Attribute("numero")) = numero)
    End Function

    <Fact>
    Public Sub UneEPrescriptionCreeeEstExecuteeParLeClientDuService()
        Dim numero As String = creerIdentifiantUniquePrescription(Now)
        creer(ordonnance(numero, "AMOXICILLINE 1 g"))
        Assert.NotNull(prescriptionServeur(numero))

        Dim client As New ServiceAccueilEPrescriptionPortTypeClient(New BasicHttpBinding, New EndpointAddress(f.Serveur.Adresse))
        ServeursTeleservices.preparer(client.Endpoint, False)
        ' executerEPrescription returns one answer per ENVOI; (0) takes the single one sent.
        Dim executer = Function(n As String) client.executerEPrescription(New SecurityHeaderType, createContexteLPS("899900000010", "TEST", "TEST", "1.00"), createMessageID(),
            New SE_EXECEPRESCR_SE_EXECEPRESCR With {.VersionNorme = "03.00", .ENVOI = {New ENVOI_SE_EXECEPRESCR With {
                .PRESCRIPTION = New PRESCRIPTION_SE_EXECEPRESCR With {.Numero = n}, .EXECUTION = New EXECUTION_EXECEPRESCR With {.Date = Now, .DateSpecified = True}}}})(0)
        Assert.Null(executer(numero).ERREUR)
        Assert.Single(prescriptionServeur(numero).Elements("execution"))
        ' An unknown number comes back as an error code in the answer, not as a fault.
        Assert.Equal("ER-AMTF-22", executer("ZZZZZZZZZZZZZZZZZZ").ERREUR(0).Code)
    End Sub

    <Fact>
    Public Sub UnNumeroDejaAttribueEstRemplaceParUnNouveau()
        Dim numero As String = creerIdentifiantUniquePrescription(Now)
        creer(ordonnance(numero, "PARACETAMOL"))
        ' Same number, another drug: after creation doublon holds a new number, and the server
        ' holds the second drug under it.
        Dim doublon As SE_CREEREPRESCR_SE_CREEREPRESCR = ordonnance(numero, "IBUPROFENE")
        creer(doublon)
        Assert.NotEqual(numero, doublon.PRESCRIPTION(0).Numero)
        Assert.Contains("IBUPROFENE", prescriptionServeur(doublon.PRESCRIPTION(0).Numero).ToString())
    End Sub

    ''' <summary>
    ''' Search and consult write their requests beside the host's program (Application.StartupPath), which in a test
    ''' run is the test host's: they are run by the example host program, on the library's screens, against this
    ''' fixture's servers; it checks each step and exits with the number of failures.
    ''' </summary>
    <Fact>
    Public Sub LExempleHoteRechercheEtConsulteSurLesEcransPuisRelitLeQrCode()
        ' Climbs to the folder holding examples and uses the example's Debug output, which must be
        ' built before this test.
        Dim exemple As String = AppContext.BaseDirectory
        While Not Directory.Exists(Path.Combine(exemple, "examples", "TeleservicesExample"))
            exemple = Path.GetDirectoryName(exemple.TrimEnd(Path.DirectorySeparatorChar))
        End While
        exemple = Path.Combine(exemple, "examples", "TeleservicesExample", "bin", "Debug", "net48")
        Dim programme As String = Path.Combine(f.Dossier, "exemple")
        Directory.CreateDirectory(programme)
        For Each fichier As String In Directory.GetFiles(exemple)
            File.Copy(fichier, Path.Combine(programme, Path.GetFileName(fichier)), True)
        Next
        ' The example runs from its copy with this tcec.ini beside it, so it reaches the fixture's
        ' servers.
        File.Copy(tcecini, Path.Combine(programme, "tcec.ini"), True)
        Dim demarrage As New ProcessStartInfo("mono", """" & Path.Combine(programme, "TeleservicesExample.exe") & """ cartes eprescription qrcode") With {
            .UseShellExecute = False, .RedirectStandardOutput = True}
        ' French locale for the child, matching the dd/MM/yyyy dates set for the test thread.
        demarrage.EnvironmentVariables("LANG") = "fr_FR.UTF-8"
        Using p As Process = Process.Start(demarrage)
            ' Output is read to the end before waiting so a full pipe cannot stall the child; on
            ' failure the whole output is the assertion message.
            Dim sortie As String = p.StandardOutput.ReadToEnd()
            p.WaitForExit()
            Assert.True(p.ExitCode = 0, sortie)
            Assert.Contains("[OK] recherche :", sortie)
            Assert.Contains("[OK] lecture du QR code", sortie)
        End Using
    End Sub

    <Fact>
    Public Sub LeQrCodeDeLaPrescriptionEstReluParLeLecteurDeCodes()
        Dim quand As New Date(2026, 3, 2, 14, 30, 5)
        Dim id As String = creerIdentifiantUniquePrescription(quand)
        ' The identifier encodes its creation time to the second, which
        ' getDateDeIdentifiantEPrescription reads back exactly.
        Assert.Equal(quand, getDateDeIdentifiantEPrescription(id))

        Dim lecteur As New frmLectQrCode With {.type = frmLectQrCode.typeLecture.ePrescription, .bloqueChangeText = True}
        Dim rappels As Integer = 0
        lecteur.majIdPresc = Sub() rappels += 1
        lecteur.locSync = lecteur
        ' Reading Handle creates the window before the form is used.
        Assert.NotEqual(IntPtr.Zero, lecteur.Handle)
        ' Finds the text box by name among nested controls and fills it with the code built from
        ' id and the patient's traits.
        lecteur.Controls.Find("tbQrCode", True)(0).Text = creerQrCodeEPrescription(id, "DUPONT", "JEAN", "1980-01-15")
        lecteur.LireQrCode()
        Assert.Equal(id, lecteur.idPresc)
        Assert.Equal(1, rappels)
    End Sub

    ''' <summary>
    ''' The RTF picture is the code drawn at 35 mm (1984 twips): each module's centre is dark where the code's is.
    ''' </summary>
    <Fact>
    Public Sub LeQrCodeEnRtfEstLImageDuCodeA35mm()
        Dim texte As String = creerQrCodeEPrescription(creerIdentifiantUniquePrescription(Now), "DUPONT", "JEAN", "1980-01-15")
        Dim rtf As String = getRTFImageQrCode(QRCoder.QRCodeGenerator.ECCLevel.M, texte)
        ' The picture must be a PNG with pixel sizes, a goal size of 1980 to 1989 twips both ways,
        ' and one uppercase hex run closing the group.
        Assert.Matches("^\{\\pict\\pngblip\\picw\d+\\pich\d+\\picwgoal198\d\\pichgoal198\d [0-9A-F]+\}$", rtf)
        ' The hex starts after the first space; each two characters make one byte, so 'FF' becomes
        ' 255.
        Dim hex As String = rtf.Substring(rtf.IndexOf(" ") + 1).TrimEnd("}"c)
        Dim octets As Byte() = Enumerable.Range(0, hex.Length \ 2).Select(Function(i) Convert.ToByte(hex.Substring(i * 2, 2), 16)).ToArray()
        Using image As New Bitmap(New MemoryStream(octets)), generateur As New QRCoder.QRCodeGenerator()
            ' Regenerated from the same UTF-8 bytes and level, so any difference in encoding would
            ' change the pattern.
            Dim modules = generateur.CreateQrCode(Text.Encoding.UTF8.GetBytes(texte), QRCoder.QRCodeGenerator.ECCLevel.M).ModuleMatrix
            ' Pixels per module, with the matrix filling the image edge to edge: a 33-module
            ' matrix in 330 pixels gives 10, so module (row 2, column 3) is sampled at pixel (35,
            ' 25).
            Dim pas As Double = image.Width / modules.Count
            For ligne As Integer = 0 To modules.Count - 1
                For colonne As Integer = 0 To modules.Count - 1
                    ' Brightness under 0.5 counts as dark, and each module's value must match.
                    Assert.Equal(modules(ligne)(colonne), image.GetPixel(CInt((colonne + 0.5) * pas), CInt((ligne + 0.5) * pas)).GetBrightness() < 0.5)
                Next
            Next
        End Using
    End Sub

    <Fact>
    Public Sub LAnnuaireChargeDeLExtractionTrouveLesMedecinsParRppsEtParNom()
        ' A 50-field pipe line: the RPPS at 2, surname at 7, first name at 8, '10' at 9, every
        ' other field empty.
        Dim ligne = Function(rpps As String, nom As String, prenom As String) String.Join("|", Enumerable.Range(0, 50).Select(Function(i) If(i = 2, rpps, If(i = 7, nom, If(i = 8, prenom, If(i = 9, "10", ""))))))
        ' Written at the path the ini's urlAnnuaireSante names, with a header line first, so
        ' chargerFichierAnnuaire reads this extraction.
        Using zip As Compression.ZipArchive = Compression.ZipFile.Open(Path.Combine(f.Dossier, "PS_LibreAcces.zip"), Compression.ZipArchiveMode.Create)
            Using ecrit As New StreamWriter(zip.CreateEntry("PS_LibreAcces_Personne_activite_1.txt").Open())
                ecrit.Write("entete" & vbLf & ligne("10001234567", "MARTIN", "CLAIRE") & vbLf & ligne("10001234568", "MARTINEZ", "PAUL") & vbLf & ligne("10001234569", "BERNARD", "LUC") & vbLf)
            End Using
        End Using
        chargerFichierAnnuaire()
        Assert.Equal("CLAIRE", getInfosPSIdent("10001234567").prenom)
        ' The prefix matches the two surnames starting with it and not the third; results are
        ' sorted because their order is not asserted.
        Assert.Equal({"MARTIN", "MARTINEZ"}, getInfosPS("MART", "").Select(Function(a) a.nom).OrderBy(Function(n) n).ToArray())
        Assert.Null(getInfosPSIdent("10009999999"))
    End Sub

    <Fact>
    Public Sub LesTracesDeLaSemainePasseeSontEnvoyeesAuServeurSmtpEtMarqueesEnvoyees()
        ' Traces, the encryption certificate and the revocation list are placed next to the
        ' library's assembly, where the job reads them.
        Dim programme As String = Path.GetDirectoryName(GetType(ePrescription).Assembly.Location)
        ' TLSI on tmpfs, which lists the newest file first: today's file, written last, is met before last week's.
        Dim memoire As String = Path.Combine("/dev/shm", Path.GetFileName(f.Dossier))
        Directory.CreateDirectory(memoire)
        ' TLSI becomes a symbolic link into /dev/shm; the rm at the end removes both.
        Process.Start("ln", "-s " & memoire & " " & Path.Combine(programme, "TLSI")).WaitForExit()
        ' Eight days back always falls in an earlier week than today.
        Dim semaine As String = Now.AddDays(-8).ToString("yyyyMMdd")
        Dim trace As String = Path.Combine(programme, "TLSI", "e-prescription_PR_traces_" & nomEditeur & "_" & nomApplication & "_9.03_" & semaine & "_1_0_0991234561.csv")
        File.WriteAllText(trace, "DH_ACTION;VER_NORME" & vbCrLf & semaine & "083000;03.00" & vbCrLf)
        ' Today's file differs from last week's only by its yyyyMMdd date.
        Dim aujourdhui As String = trace.Replace(semaine, Now.ToString("yyyyMMdd"))
        File.WriteAllText(aujourdhui, "DH_ACTION;VER_NORME" & vbCrLf)
        f.openssl("req -x509 -newkey rsa:2048 -nodes -keyout chiffrement.key -out """ & Path.Combine(programme, "TEST_Chiffrement_PreSerie.pem") & """ -days 2 -subj /CN=traces")
        f.openssl("req -x509 -newkey rsa:2048 -nodes -keyout ca.key -out ca.crt -days 2 -subj /CN=AC")
        ' The revocation list names another certificate, so the encryption certificate passes.
        File.WriteAllText(Path.Combine(f.Dossier, "index.txt"), "R" & vbTab & "301231000000Z" & vbTab & "250101000000Z" & vbTab & "BEEF" & vbTab & "unknown" & vbTab & "/CN=revoque" & vbLf)
        ' openssl uses the index above as the CA database, so the list revokes only that entry.
        File.WriteAllText(Path.Combine(f.Dossier, "ca.cnf"), "[ca]" & vbLf & "default_ca=ac" & vbLf & "[ac]" & vbLf & "database=index.txt" & vbLf & "default_md=sha256" & vbLf & "default_crl_days=2" & vbLf)
        f.openssl("ca -gencrl -config ca.cnf -keyfile ca.key -cert ca.crt -out crl.pem")
        ' Converted to DER under the name the trace job reads.
        f.openssl("crl -in crl.pem -outform DER -out """ & Path.Combine(programme, "crl_facturation.crl") & """")

        activerTracesEPrescription = True
        envoiTracesEPrescription = True
        ' Runs inside messageDe, so any box raised is closed and its text fails the next
        ' assertion.
        Dim message As String = ServeursTeleservices.messageDe(Sub() logEPrescription("", TypePrescription_PRODUITS_SANTE, "imprimer", "PR_OK"))
        Assert.True(message Is Nothing, message)
        ' The sent file is renamed with a '__' prefix, while today's file gets the new line
        ' appended.
        Assert.True(File.Exists(Path.Combine(programme, "TLSI", "__" & Path.GetFileName(trace))))
        Assert.Contains("imprimer", File.ReadAllText(aujourdhui))
        Dim mail As String = File.ReadAllText(Directory.GetFiles(Path.Combine(f.Dossier, "mails")).Single())
        Assert.Contains("traces.test@eprescription.sesam-vitale.fr", mail)
        Assert.Contains("Application/EDI-consent", mail)
        ' The period in the subject ends on a yyyyMMdd date, as it starts (the subject is Q-encoded: a space is =20).
        Assert.Matches("du=20\d{8}=20au=20\d{8}=20-", mail)
        ' Removes the /dev/shm folder and the link so the library folder holds no TLSI link
        ' afterwards.
        Process.Start("rm", "-r " & memoire & " " & Path.Combine(programme, "TLSI")).WaitForExit()
    End Sub

    <Fact>
    Public Sub LInsEstTrouveParTraitsEtParCarteVitaleEtPasPourUneIdentiteInconnue()
        ' preparer with False builds headers without the Vitale card; the card search below needs
        ' a new client prepared with True.
        Dim client As New CIRServiceClient(New BasicHttpBinding, New EndpointAddress(f.Serveur.Adresse))
        ServeursTeleservices.preparer(client.Endpoint, False)
        Dim connu As Resultat = client.rechercherInsAvecTraitsIdentite(New rechercherInsAvecTraitsIdentite With {.Security = New SecurityHeaderType, .MessageID = createMessageID(),
            .ContexteBAM = Create_Bam("899900000010"), .RECSANSVITALE = New TraitsDIdentite With {.NomNaissance = "DUPONT", .Prenom = "JEAN", .Sexe = "M", .DateNaissance = "1980-01-15"}}).RESULTAT
        Assert.Equal("00", connu.CR.CodeCR)
        Assert.Equal("1.2.250.1.213.1.4.8", connu.INDIVIDU.INSACTIF.OID)
        ' Same traits but the other sex: code 01 and no INDIVIDU.
        Dim inconnu As Resultat = client.rechercherInsAvecTraitsIdentite(New rechercherInsAvecTraitsIdentite With {.Security = New SecurityHeaderType, .MessageID = createMessageID(),
            .RECSANSVITALE = New TraitsDIdentite With {.NomNaissance = "DUPONT", .Prenom = "JEAN", .Sexe = "F", .DateNaissance = "1980-01-15"}}).RESULTAT
        Assert.Equal("01", inconnu.CR.CodeCR)
        Assert.Null(inconnu.INDIVIDU)

        client = New CIRServiceClient(New BasicHttpBinding, New EndpointAddress(f.Serveur.Adresse))
        ServeursTeleservices.preparer(client.Endpoint, True)
        Dim parCarte As Resultat = client.rechercherInsAvecCarteVitale(New rechercherInsAvecCarteVitale With {.Security = New SecurityHeaderType, .MessageID = createMessageID(),
            .RECVITALE = New Beneficiaire1 With {.MatriculeIndividu = New Matricule With {.NumIdentifiant = ServeursTeleservices.Nir}, .DateNaissance = "1980-01-15"}}).RESULTAT
        Assert.Equal(ServeursTeleservices.Nir, parCarte.INDIVIDU.INSACTIF.IdIndividu.NumIdentifiant)
    End Sub

    <Fact>
    Public Sub LaDeclarationDeMedecinTraitantEstRelueEnsuiteEtLesProgrammesExterieursSontRefusesParLaLicence()
        ' Each read builds its own client and headers, so the reads before and after the
        ' declaration are separate calls.
        Dim lire = Function() As SI_INFOMT_SI_INFOMT
                       Dim lecture As New DMTServiceClient(New BasicHttpBinding, New EndpointAddress(f.Serveur.Adresse))
                       ServeursTeleservices.preparer(lecture.Endpoint, True)
                       Return lecture.LireMT(Nothing, New SecurityHeaderType, Create_Bam("899900000010"), createMessageID(),
                           New SI_REQMT_SI_REQMT With {.Temps = Now, .BENEFICIAIRE = New Beneficiaire_SI_REQMT With {.Nir = New Matricule_SI_REQMT With {.Num = ServeursTeleservices.Nir}}})
                   End Function
        ' Before declaring the read gives 01; afterwards 00 and the declaring practitioner's
        ' surname.
        Assert.Equal("01", lire().MESSAGE.Code)
        Dim client As New DMTServiceClient(New BasicHttpBinding, New EndpointAddress(f.Serveur.Adresse))
        ServeursTeleservices.preparer(client.Endpoint, True)
        Dim reponse As type_teledeclarerMTResponse = client.TeledeclarerMT(Nothing, Create_Bam("899900000010"), New SecurityHeaderType, createMessageID(), New type_teledeclarerMT With {
            .donneesVitale = New type_donnees_vitale With {.beneficiaire = New type_beneficiaire With {.identite = New type_identite With {.NIRcertifie = New type_NIRcertifie With {.Value = ServeursTeleservices.Nir}}}},
            .donneesCPS = New type_donnees_CPS With {.porteur = New type_porteur With {.nomPatronymique = "MARTIN", .prenomUsuel = "CLAIRE"}}})
        Assert.NotEmpty(reponse.REPMTRAIT.DECLARATION.Numero)
        Dim apres As SI_INFOMT_SI_INFOMT = lire()
        Assert.Equal("00", apres.MESSAGE.Code)
        Assert.Equal("MARTIN", apres.BENEFICIAIRE.IMT.NomUsage)

        ' With HoteDeTest registered, each entry point opens a box whose text names the refused
        ' job, captured by messageDe.
        initialiser_librairie(New HoteDeTest)
        Assert.Contains("déclaration médecin traitant", ServeursTeleservices.messageDe(AddressOf declarationMedecinTraitant))
        Assert.Contains("historique des remboursements", ServeursTeleservices.messageDe(AddressOf historiqueDesRemboursements))
    End Sub

    <Fact>
    Public Sub LesDroitsSontLusPourUnAssureConnuSeulement()
        ' A ChannelFactory in place of a generated client; the channel is created after preparer
        ' has set the endpoint's headers.
        Dim acquerir = Function(nir As String) As Reponse_SE_INFO_ADR
                           Dim fabrique As New ChannelFactory(Of ADRServicePortType)(New BasicHttpBinding, New EndpointAddress(f.Serveur.Adresse))
                           ServeursTeleservices.preparer(fabrique.Endpoint, True)
                           Return fabrique.CreateChannel().acquerirLesDroits(New acquerirLesDroitsRequest With {.Security = New SecurityHeaderType, .MessageID = createMessageID(),
                               .ASSURE = New Assure_SE_REQ_ADR With {.NIRassure = New Matricule_SE_REQ_ADR With {.Num = nir}}}).REPONSE
                       End Function
        Dim droits As Reponse_SE_INFO_ADR = acquerir(ServeursTeleservices.Nir)
        Assert.Equal("00", droits.CompteRendu.CodeduDiagnostic)
        Assert.Equal("DUPONT", droits.BeneficiaireDeSoins.NomUsuel)
        ' Any number other than the seeded one gives code 01.
        Assert.Equal("01", acquerir("2850269123789").CompteRendu.CodeduDiagnostic)
    End Sub

    <Fact>
    Public Sub LaCartePsNEstLueQuAvecLeBonCodePorteurEtLaVitaleDonneSonCompteur()
        Dim cps As String = "", vitale As String = ""
        getDefaultCards(cps, vitale)
        Assert.Equal({"Lecteur CPS", "Lecteur Vitale"}, {cps, vitale})
        ' A wrong holder code gives CODE_PORTEUR_ERRONE; the right one then gives
        ' VERIFICATION_CORRECTE.
        lireCartePS(cps, vitale, "0000")
        Assert.Equal(TLSi_AssertionLibrary.AssertionFactory.CPS_Status.CODE_PORTEUR_ERRONE, getCPS_Status())
        lireCartePS(cps, vitale, "1234")
        Assert.Equal(TLSi_AssertionLibrary.AssertionFactory.CPS_Status.VERIFICATION_CORRECTE, getCPS_Status())
        Dim compteur As Integer
        ' Returns True and the counter written in the card file.
        Assert.True(initialiser_carte_vitale(vitale, compteur))
        Assert.Equal(3, compteur)
    End Sub
End Class

''' <summary>The host's side that the outside-program entry points reach: the current practitioner only.</summary>
Public Class HoteDeTest
    Implements Teleservices_interface
    Public Function getIdentifiantPraticienCourant(identtableprat As Integer) As String Implements Teleservices_interface.getIdentifiantPraticienCourant
        ' Same identifier as the certificate's common name and the BAM contexts used in the tests.
        Return "899900000010"
    End Function
    Public Function getPieceJustificativeAMC() As String Implements Teleservices_interface.getPieceJustificativeAMC
        ' This member and the other value-returning ones besides the practitioner identifier throw
        ' NotSupportedException, so a path that needs them fails in the test.
        Throw New NotSupportedException
    End Function
    Public Function codeAldEtSituationConnus(code As String) As Boolean Implements Teleservices_interface.codeAldEtSituationConnus
        Throw New NotSupportedException
    End Function
    Public Function getInfosPatientBaseSelection(numSecu As String, dateNaissance As String, rang As String) As donnpatass Implements Teleservices_interface.getInfosPatientBaseSelection
        Throw New NotSupportedException
    End Function
    Public Function getSesam32() As DAO.Database Implements Teleservices_interface.getSesam32
        Throw New NotSupportedException
    End Function
    ''' <summary>
    ''' Closing, logging and pop-ups do nothing here.
    ''' </summary>
    Public Sub fermerApplication() Implements Teleservices_interface.fermerApplication
    End Sub
    Public Sub ajouteLogApplication(message As String) Implements Teleservices_interface.ajouteLogApplication
    End Sub
    Public Sub afficherPopUp(message As String, Optional type As popupErreurType = popupErreurType.information) Implements Teleservices_interface.afficherPopUp
    End Sub
    Public Function getIdentifiantPatientCourant() As Integer Implements Teleservices_interface.getIdentifiantPatientCourant
        Throw New NotSupportedException
    End Function
    Public Function getInfosPatientCourant() As donnpatass Implements Teleservices_interface.getInfosPatientCourant
        Throw New NotSupportedException
    End Function
    Public Function getRecordsetPatientCourant() As DAO.Recordset Implements Teleservices_interface.getRecordsetPatientCourant
        Throw New NotSupportedException
    End Function
    Public Function getMessageRecu(numMess As Integer) As messageRecuCommun Implements Teleservices_interface.getMessageRecu
        Throw New NotSupportedException
    End Function
    Public Function trtNIRChange(nir As String) As String Implements Teleservices_interface.trtNIRChange
        Throw New NotSupportedException
    End Function
    Public Function appliquerLigneNGAP(ligne As String) As Boolean Implements Teleservices_interface.appliquerLigneNGAP
        Throw New NotSupportedException
    End Function
    Public Function getSerialNumber() As String Implements Teleservices_interface.getSerialNumber
        Throw New NotSupportedException
    End Function
    Public Function GetLibelleSpecialite(codespecia As Integer) As String Implements Teleservices_interface.GetLibelleSpecialite
        Throw New NotSupportedException
    End Function
    Public Function getListePraticiens() As List(Of infoPraticien) Implements Teleservices_interface.getListePraticiens
        Throw New NotSupportedException
    End Function
    Public Function getInfosPraticienCourant() As infoPraticien Implements Teleservices_interface.getInfosPraticienCourant
        Throw New NotSupportedException
    End Function
    Public Function getInfosPatientBaseIdent(identPatient As Integer) As donnpatass Implements Teleservices_interface.getInfosPatientBaseIdent
        Throw New NotSupportedException
    End Function
    Public Function getInfosPraticien(idPraticien As String) As infoPraticien Implements Teleservices_interface.getInfosPraticien
        Throw New NotSupportedException
    End Function
End Class
