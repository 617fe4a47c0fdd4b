' The jobs of the library as a host calls them, each one reporting its outcome.
Imports System.ServiceModel
Imports Teleservices.ePrescriptionService

''' <summary>
''' Programme.Main calls each job by reflection from its command-line name
''' (GetType(Taches).GetMethod(job)). A public method's name is therefore its command-line word, and
''' it must take no arguments. cartes runs first, and when it is asked for and returns False no
''' other job runs.
''' </summary>
Public Module Taches
    ''' <summary>
    ''' The PIN for the good read. cartes first presents "0000" and expects that read to be refused.
    ''' </summary>
    Public Const CODE_PORTEUR As String = "1234"

    ''' <summary>A control of a library screen, by name, as the user would reach it.</summary>
    Private Function c(ecran As Form, nom As String) As Object
        ' The search descends into nested containers. Indexing with (0) throws when no control has
        ' that name, so a renamed control makes the job fail, and Main logs that exception as a
        ' failure. The Object result is used late-bound (.Text, .PerformClick) by the callers.
        Return ecran.Controls.Find(nom, True)(0)
    End Function

    Private Function patientCarte() As donnpatass
        ' Builds the patient from the first beneficiary that lireCartes put in VITALE. The birth
        ' date is cut to 8 characters to get the yyyyMMdd that getInfosPatientBaseSelection
        ' compares against. identPatient 1 is the number that ins later passes to
        ' verifierNirINSRecu.
        Return New donnpatass With {.identPatient = 1, .nom = VITALE.benef(1).Fields(VITALE_NOM_PATRO), .prenom = VITALE.benef(1).Fields(VITALE_PRENOM),
                                    .numeroimm = VITALE.assure.Fields(VITALE_NUMERO_IMMAT), .datenais = Left(VITALE.benef(1).Fields(VITALE_DATE_NAISSANCE), 8)}
    End Function

    ''' <summary>Card reading: readers, a wrong PIN refused, then both cards read with the right one.</summary>
    Public Function cartes() As Boolean
        journal("=== cartes")
        ' Success here means the read was refused, so a wrong PIN that is accepted counts as a
        ' failure.
        resultat("cartes", Not lireCartes("0000"), "code porteur erroné refusé")
        ' The right PIN comes second. The card globals the later jobs use are those set by this
        ' read.
        Dim lues As Boolean = lireCartes(CODE_PORTEUR)
        resultat("cartes", lues, "CPS et Vitale lues")
        If lues Then
            ' The current patient is set only after a good read; eprescription, qrcode and
            ' medecintraitant all read it.
            HoteExemple.PatientCourant = patientCarte()
            HoteExemple.Patients.Add(HoteExemple.PatientCourant)
        End If
        Return lues
    End Function

    ''' <summary>The identity headers a host builds for a call it makes itself through a proxy client.</summary>
    Private Sub preparerEnTetes(endpoint As Description.ServiceEndpoint, useVitale As Boolean)
        ' Builds the library's service structure for beneficiary benec, which is 1 after
        ' lireCartes, before asking for the CPS assertion. common_service_initialization then
        ' receives the ids, the specialty, the Vitale serial padded to 12 digits (for example
        ' "123456" becomes "000000123456"), the card counter and both readers. useVitale is True
        ' only for the calls tied to the Vitale card.
        initialiserServiceDeStructure(initialiserStructureTeleservice(benec, False))
        If Not common_service_initialization(endpoint, useVitale, identifiant_Type & cle_Identifiant_Type, code_specialite, type_Id_National & id_National,
                                             numserie.PadLeft(12, "0"c), CVcompteur, G_resCPS, G_resVitale) Then
            ' Turning a False result into an exception stops the job before a call goes out
            ' without its headers; Main reports the exception as a failure.
            Throw New Exception("assertion de la carte CPS non générée")
        End If
    End Sub

    Private Function contexte() As ContexteLPS
        ' The national id and fixed host labels. A new context is built for each call.
        Return createContexteLPS(type_Id_National & id_National, "EXEMPLE", "EXEMPLE-HOTE", "1.00")
    End Function

    ' ---------------------------------------------------------------- e-prescription
    Private Function nouvellePrescription(molecule As String, posologie As String) As SE_CREEREPRESCR_SE_CREEREPRESCR
        ' A single timestamp feeds both the prescription number and its Date, so the date that
        ' getDateDeIdentifiantEPrescription reads back from the number matches the prescription
        ' date.
        Dim maintenant As Date = Now
        Dim ligne As New LIGMEDICAMENTEUX_SE_CREEREPRESCR With {.NumLigne = "1", .TypeEltPrescrit = "2", .NbConditionnement = "1", .NbRenouv = "0",
                                                                .Molecules = molecule, .Posologie = posologie, .Duree = "7"}
        ' DateSpecified and ConsentementSpecified must be True, or XmlSerializer leaves the Date
        ' and Consentement values out. The patient part carries only the first name and the card's
        ' birth date in the YYYY-MM-DD form.
        Return New SE_CREEREPRESCR_SE_CREEREPRESCR With {.VersionNorme = "03.00",
            .PRESCRIPTION = {New PRESCRIPTION_SE_CREEREPRESCR With {.Numero = creerIdentifiantUniquePrescription(maintenant), .Date = maintenant, .DateSpecified = True,
                .Type = TypePrescription_PRODUITS_SANTE, .NbLignes = "1", .Consentement = True, .ConsentementSpecified = True,
                .CONTENUPRESCRIPTION = New CONTENUEPRESCRIPTION With {.LIGMEDICAMENTEUX = {ligne}}}},
            .PATIENT = New PATIENT_SE_CREEREPRESCR With {.Prenom = HoteExemple.PatientCourant.prenom,
                .DateNai = getDateText_YYYY_MM_DD_FromXMLDate(VITALE.benef(1).Fields(VITALE_DATE_NAISSANCE))},
            .PRESCRIPTEUR = New PRESCRIPTEUR_SE_CREEREPRESCR With {.Specialite = code_specialite}}
    End Function

    Private Function creer(presc As SE_CREEREPRESCR_SE_CREEREPRESCR) As Boolean
        ' The creation is started and the loop below polls statutEPresc. attendre pumps messages
        ' during the wait, so the library's screens, callbacks and message boxes can run.
        AppelerCreerEPrescription(Now, FenetreHote, presc)
        Dim fin As Date = Now.AddSeconds(60)
        ' The wait ends at 60 seconds, and a prescription still in progress then counts as a
        ' failure, since only Succès gives True.
        While statutEPresc = statutEPrescType.EnCoursDExecution And Now < fin
            attendre(100)
        End While
        Return statutEPresc = statutEPrescType.Succès
    End Function

    ''' <summary>
    ''' Set by recevoirConsultation when a screen consults. eprescription clears it before the test
    ''' screen's consultation, so a value left from the search screen cannot pass that check.
    ''' </summary>
    Private consultee As INFOPRESCRIPTION_SE_ARCONSEPRESCR
    Private executions() As INFOEXECUTION_SE_ARCONSEPRESCR_INF_EXEC

    ''' <summary>
    ''' Matches the signature of the screens' chargerEPrescriptionFrmMethode callback. The
    ''' modifications are not kept, and the screen is captured while the callback runs.
    ''' </summary>
    Private Sub recevoirConsultation(ByRef info As INFOPRESCRIPTION_SE_ARCONSEPRESCR, ByRef modifications() As INFOMODIFICATION_SE_ARCONSEPRESCR_INF_MODIF, ByRef execs() As INFOEXECUTION_SE_ARCONSEPRESCR_INF_EXEC)
        consultee = info
        executions = execs
        capturer("eprescription-consultee")
    End Sub

    ''' <summary>
    ''' Steps depend on earlier ones: the search and the test screen expect both created
    ''' prescriptions, and the execution and the last consultation use the first one.
    ''' </summary>
    Public Sub eprescription()
        ' The host's settings: e-prescription traces kept, and last week's mailed on the first trace of the week.
        activerTracesEPrescription = True
        ' Both are library-wide settings and stay set for the jobs that run after this one.
        envoiTracesEPrescription = True
        ' The second slot is filled only after the pause, so the second number is made from a
        ' later timestamp.
        Dim ordonnances() As SE_CREEREPRESCR_SE_CREEREPRESCR = {nouvellePrescription("AMOXICILLINE 1 g", "1 comprimé matin et soir"), Nothing}
        resultat("création 1", creer(ordonnances(0)), ordonnances(0).PRESCRIPTION(0).Numero)
        ' The pause puts more than a second between the two timestamps that the prescription
        ' numbers are made from.
        attendre(1100)
        ordonnances(1) = nouvellePrescription("PARACETAMOL 500 mg", "1 à 2 comprimés si douleur")
        resultat("création 2", creer(ordonnances(1)), ordonnances(1).PRESCRIPTION(0).Numero)

        ' Search and consult on the library's search screen, NIR typed with its key.
        Dim nir As String = VITALE.assure.Fields(VITALE_NUMERO_IMMAT)
        Dim ecran As New frmRechercheEPrescription
        ' The callback is set on the class before the screen is shown. The unknown-id check below
        ' uses a new instance of the same class without setting it again.
        frmRechercheEPrescription.chargerEPrescriptionFrmMethode = AddressOf recevoirConsultation
        ecran.Show()
        ' The key "00" is expected to be refused: the screen must show the NIR in red. Colours are
        ' compared with ToArgb because Color equality also compares how the colour was named.
        c(ecran, "tbOuvrantDroit").Text = nir & "00"
        resultat("clé NIR erronée", c(ecran, "tbOuvrantDroit").ForeColor.ToArgb() = Drawing.Color.Red.ToArgb(), "le numéro s'affiche en rouge : " & c(ecran, "tbOuvrantDroit").Text)
        capturer("recherche-cle-nir-erronee")
        ' The valid key from the library's own calculation, so the search below uses a correct
        ' NIR.
        c(ecran, "tbOuvrantDroit").Text = nir & accesAdr.getCleNir(nir)
        ' Turns the stored yyyyMMdd into dd/MM/yyyy for the screen: "19800115" gives "15/01/1980".
        c(ecran, "tbDateNaissance").Text = HoteExemple.PatientCourant.datenais.Substring(6, 2) & "/" & HoteExemple.PatientCourant.datenais.Substring(4, 2) & "/" & HoteExemple.PatientCourant.datenais.Substring(0, 4)
        c(ecran, "cbTypePresc").Text = TypePrescription_PRODUITS_SANTE
        c(ecran, "cbTypeDate").Text = "CREATION"
        ' The click runs the search, and the 200 ms pump lets the screen fill listeEPrescriptionId
        ' before it is checked.
        c(ecran, "btRechercherPrescription").PerformClick()
        attendre(200)
        ' Passes only if both numbers made locally are in the results. A failed creation still has
        ' its local number, so the check then fails.
        resultat("recherche", ordonnances.All(Function(o) ecran.listeEPrescriptionId.Contains(o.PRESCRIPTION(0).Numero)), ecran.listeEPrescriptionId.Count & " prescription(s) : " & String.Join(", ", ecran.listeEPrescriptionId))
        capturer("recherche-resultats")
        If ecran.listeEPrescriptionId.Count > 0 Then
            ' Selecting the first result fills tbEpresc, which is read after a short pump and then
            ' compared with the number of the prescription that the callback receives.
            c(ecran, "ListePrescriptions").Items(0).Selected = True
            attendre(100)
            Dim numero As String = c(ecran, "tbEpresc").Text
            c(ecran, "btConsulterPrescription").PerformClick()
            ' AndAlso keeps a missing consultation from being dereferenced, and the detail text
            ' guards the same case with If.
            resultat("consultation", consultee IsNot Nothing AndAlso consultee.PRESCRIPTION.Numero = numero,
                     If(consultee Is Nothing, "rien", consultee.PRESCRIPTION.Numero & " : " & consultee.PRESCRIPTION.CONTENUPRESCRIPTION.LIGMEDICAMENTEUX(0).Molecules))
        End If

        ' An unknown prescription id, on the same screen.
        ecran = New frmRechercheEPrescription
        ' Checks that the screen is still shown after the library's message for the unknown
        ' number. Programme's timer closes that message during the click.
        ecran.Show()
        c(ecran, "tbEpresc").Text = "ZZZZZZZZZZZZZZZZZZ"
        c(ecran, "btConsulterPrescription").PerformClick()
        resultat("identifiant inconnu", ecran.Visible, "l'écran reste ouvert après le message")
        ecran.Close()

        ' The developer test screen: search with the Vitale card, consult the first.
        Dim test As New frmTestEPrescription
        ' The test screen has its own shared callback, set here to the same receiver.
        frmTestEPrescription.chargerEPrescriptionFrmMethode = AddressOf recevoirConsultation
        test.Show()
        ' Button1 runs the search from the Vitale card, and the short pump lets the list fill.
        c(test, "Button1").PerformClick()
        attendre(200)
        Dim liste As ListView = DirectCast(c(test, "ListePrescriptions"), ListView)
        ' Every created number must appear as the text of an item in the test screen's list.
        resultat("écran de test : recherche", ordonnances.All(Function(o) liste.Items.Cast(Of ListViewItem)().Any(Function(i) i.Text = o.PRESCRIPTION(0).Numero)), liste.Items.Count & " prescription(s)")
        capturer("ecran-test-recherche")
        consultee = Nothing
        ' The consultation targets the second prescription, so that it differs from the one that
        ' the search screen consulted.
        c(test, "tbEpresc").Text = ordonnances(1).PRESCRIPTION(0).Numero
        c(test, "Button2").PerformClick()
        resultat("écran de test : consultation", consultee IsNot Nothing AndAlso consultee.PRESCRIPTION.Numero = ordonnances(1).PRESCRIPTION(0).Numero, ordonnances(1).PRESCRIPTION(0).Numero)

        ' Execution by a pharmacist's software, through the proxy client; the consult then shows it.
        Dim client As New ServiceAccueilEPrescriptionPortTypeClient
        ' The proxy call is made by the host itself, so it needs the assertion headers prepared on
        ' the client's endpoint first; the Vitale card is not used.
        preparerEnTetes(client.Endpoint, False)
        Dim execution As New SE_EXECEPRESCR_SE_EXECEPRESCR With {.Horodatage = Now, .HorodatageSpecified = True, .VersionNorme = "03.00",
            .ENVOI = {New ENVOI_SE_EXECEPRESCR With {
                .PRESCRIPTION = New PRESCRIPTION_SE_EXECEPRESCR With {.Numero = ordonnances(0).PRESCRIPTION(0).Numero, .Type = TypePrescription_PRODUITS_SANTE},
                .EXECUTION = New EXECUTION_EXECEPRESCR With {.Date = Now, .DateSpecified = True}}},
            .EXECUTANT = New EXECUTANT_SE_EXECEPRESCR With {.IdentifiantRPPS = id_National, .Nom = "PHARMACIE", .Prenom = "CENTRALE"}}
        ' The proxy returns the acknowledgment array from the wrapped response. Success is exactly
        ' one item with no ERREUR.
        Dim ar() As AREXECEPRESCR = client.executerEPrescription(New SecurityHeaderType, contexte(), createMessageID(), execution)
        resultat("exécution", ar IsNot Nothing AndAlso ar.Length = 1 AndAlso ar(0).ERREUR Is Nothing, ordonnances(0).PRESCRIPTION(0).Numero)
        Dim info As INFOPRESCRIPTION_SE_ARCONSEPRESCR = Nothing, modifs() As INFOMODIFICATION_SE_ARCONSEPRESCR_INF_MODIF = Nothing, execs() As INFOEXECUTION_SE_ARCONSEPRESCR_INF_EXEC = Nothing
        ' consulterEprescription fills the three ByRef outputs. The check needs status OK and
        ' exactly one execution, the one sent just above.
        Dim statut = consulterEprescription(ordonnances(0).PRESCRIPTION(0).Numero, info, modifs, execs)
        resultat("consultation après exécution", statut = statutConsulterEPrescType.OK AndAlso execs IsNot Nothing AndAlso execs.Length = 1,
                 If(execs Is Nothing, "aucune exécution", execs.Length & " exécution(s)"))
        test.Close()
    End Sub

    ' ---------------------------------------------------------------- unique id and QR code
    Public Sub qrcode()
        ' Sets up the library's service structure, as the other jobs do before calling the
        ' library.
        initialiserServiceDeStructure(initialiserStructureTeleservice(benec, False))
        Dim id As String = creerIdentifiantUniquePrescription(Now)
        Dim dateId As Date = getDateDeIdentifiantEPrescription(id)
        ' The number must be 18 characters, and the date read back from it must be within 5
        ' seconds of now.
        resultat("identifiant unique", id.Length = 18 And Math.Abs((dateId - Now).TotalSeconds) < 5, id & " daté du " & dateId)
        ' The QR text uses a fixed birth date and the current patient's names.
        Dim texte As String = creerQrCodeEPrescription(id, HoteExemple.PatientCourant.nom, HoteExemple.PatientCourant.prenom, "1980-01-15")
        Dim rtf As String = getRTFImageQrCode(QRCoder.QRCodeGenerator.ECCLevel.M, texte)
        ' The picture fragment is wrapped in a minimal {\rtf1 ...} group and saved in basePath.
        File.WriteAllText(Path.Combine(basePath, "qrcode.rtf"), "{\rtf1" & rtf & "}")
        resultat("QR code en RTF", rtf.Contains("\pict"), rtf.Length & " caractères, " & Path.Combine(basePath, "qrcode.rtf"))
        ' Mono's RichTextBox draws no RTF picture: the example shows the one the RTF holds (hex after the header).
        Dim hex As String = rtf.Substring(rtf.IndexOf(" ") + 1).TrimEnd("}"c)
        Dim octets As Byte() = Enumerable.Range(0, hex.Length \ 2).Select(Function(i) Convert.ToByte(hex.Substring(i * 2, 2), 16)).ToArray()
        ' The title shows the RTF fragment's header, which is the text before its first space.
        Dim document As New Form With {.Text = "QR code en RTF : " & rtf.Substring(0, rtf.IndexOf(" ")), .Width = 420, .Height = 460}
        document.Controls.Add(New PictureBox With {.Dock = DockStyle.Fill, .SizeMode = PictureBoxSizeMode.CenterImage, .Image = Drawing.Image.FromStream(New MemoryStream(octets))})
        document.Show()
        capturer("qrcode-rtf")
        document.Close()
        Dim fenetre As New Form With {.Text = "QR code de l'ePrescription " & id, .Width = 420, .Height = 460}
        Dim image As New PictureBox With {.Width = 380, .Height = 380, .Left = 10, .Top = 10}
        fenetre.Controls.Add(image)
        fenetre.Show()
        ' Draws the QR code into the picture box, and the check then reads its BackgroundImage.
        RenderQrCode(QRCoder.QRCodeGenerator.ECCLevel.M, texte, 0, image, 0, 0, 35)
        resultat("QR code en image", image.BackgroundImage IsNot Nothing, texte.Length & " caractères codés")
        capturer("qrcode")
        fenetre.Close()

        ' Read back from a keyboard scanner, on the search screen's reader window. Its text box answers WM_PAINT
        ' itself without validating, so under Mono the window asks to be painted again and again: while it is
        ' shown, the example pumps no messages (DoEvents would never return); it gives the window one paint for the
        ' capture, then hides it as its Deactivate handler does when the user goes back to the search screen.
        Dim ecran As New frmRechercheEPrescription
        ecran.Show()
        attendre(200)
        ' The button opens the reader window that ecran.frmQrCode exposes.
        c(ecran, "btQrCode").PerformClick()
        Dim saisie As TextBox = DirectCast(c(ecran.frmQrCode, "tbQrCode"), TextBox)
        For Each caractere As Char In texte
            ' Characters are appended one at a time, as a keyboard scanner types them.
            saisie.AppendText(caractere)
        Next
        ecran.frmQrCode.Refresh()
        ' Pumping is off, per the note above; capturer sleeps instead of calling DoEvents.
        capturer("lecture-qrcode", False)
        ' Pumping can resume once the window is hidden, and the loop below gives the search screen
        ' up to 10 seconds to show the number it read.
        ecran.frmQrCode.Visible = False
        Dim fin As Date = Now.AddSeconds(10)
        While c(ecran, "tbEpresc").Text <> id And Now < fin
            attendre(100)
        End While
        ' Passes only if the text read from the QR code lands in tbEpresc as exactly the number
        ' that was encoded.
        resultat("lecture du QR code", c(ecran, "tbEpresc").Text = id, "identifiant lu : " & c(ecran, "tbEpresc").Text)
        capturer("qrcode-lu")
        ecran.Close()
    End Sub

    ' ---------------------------------------------------------------- health directory
    Public Sub annuaire()
        ' Only the presence of PsBase.mdb in basePath is checked after the load.
        chargerFichierAnnuaire()
        resultat("chargement de l'extraction", File.Exists(Path.Combine(basePath, "PsBase.mdb")), Path.Combine(basePath, "PsBase.mdb"))
        ' The expected names come from the run's directory data: MARTIN for this RPPS.
        Dim medecin As DMPLibrary.Tools.CDAReader.annuaireSante = getInfosPSIdent("10001234567")
        resultat("recherche par RPPS", medecin IsNot Nothing AndAlso medecin.nom = "MARTIN",
                 If(medecin Is Nothing, "rien", medecin.nom & " " & medecin.prenom & ", " & medecin.adresse & ", " & medecin.tel & ", " & medecin.mail))
        ' A name search on the prefix "MART" with an empty second criterion, which must give
        ' exactly two entries.
        Dim trouves As List(Of DMPLibrary.Tools.CDAReader.annuaireSante) = getInfosPS("MART", "")
        resultat("recherche par nom", trouves.Count = 2, String.Join(", ", trouves.Select(Function(a) a.nom & " " & a.prenom & " (" & a.IdentificationNationalePP & ")")))
        Dim pharmacie As DMPLibrary.Tools.CDAReader.annuaireSante = getInfosPSIdent("20001234560")
        resultat("pharmacie par identifiant", pharmacie IsNot Nothing AndAlso pharmacie.raisonSociale = "PHARMACIE CENTRALE", If(pharmacie Is Nothing, "rien", pharmacie.raisonSociale & ", " & pharmacie.adresse))
        ' An unknown RPPS must give Nothing from the look-up.
        resultat("RPPS inconnu", getInfosAnnuaireNouveau("10009999999") Is Nothing, "aucune fiche")
    End Sub

    ' ---------------------------------------------------------------- trace mails
    ''' <summary>With the traces on, the first trace of the week mails last week's file (encrypted with openssl) and marks it sent.</summary>
    Public Sub traces()
        Dim dossier As String = Path.Combine(basePath, "TLSI")
        ' Earlier trace files are those whose name lacks today's yyyyMMdd. They are listed before
        ' the trace below is logged, because logging it is what sends them.
        Dim anciennes As List(Of String) = Directory.GetFiles(dossier, "e-prescription_PR_traces_*").Where(Function(f) Not f.Contains(Now.ToString("yyyyMMdd"))).ToList()
        initialiserServiceDeStructure(initialiserStructureTeleservice(benec, False))
        activerTracesEPrescription = True
        envoiTracesEPrescription = True
        logEPrescription("", TypePrescription_PRODUITS_SANTE, "imprimer", "PR_OK")
        ' Sent files carry a "__" prefix. Success needs at least one of them and every earlier
        ' file gone from its old name.
        Dim envoyees As Integer = Directory.GetFiles(dossier, "__e-prescription_PR_traces_*").Length
        resultat("envoi des traces", envoyees > 0 And anciennes.All(Function(f) Not File.Exists(f)), envoyees & " fichier(s) de traces de la semaine passée envoyé(s) par mail")
        ' Today's file must exist exactly once and hold more than one line. The count subtracts
        ' the first line, so a file with only that line shows no trace.
        Dim dujour As String() = Directory.GetFiles(dossier, "e-prescription_PR_traces_*" & Now.ToString("yyyyMMdd") & "*")
        resultat("traces de la semaine", dujour.Length = 1 AndAlso File.ReadAllLines(dujour(0)).Length > 1,
                 If(dujour.Length = 1, File.ReadAllLines(dujour(0)).Length - 1 & " trace(s) dans " & Path.GetFileName(dujour(0)), "aucun fichier"))
    End Sub

    ' ---------------------------------------------------------------- INS look-up
    Private Function versIndividu(r As Resultat) As INDIVIDU_INS
        ' One mapping, shared by the active INS and the history.
        Dim ins As Func(Of IdentifiantNationalSante, INS) = Function(i) New INS With {.num_identifiant = i.IdIndividu.NumIdentifiant, .cle = i.IdIndividu.Cle, .OID = i.OID}
        Dim individu As New INDIVIDU_INS With {.code = r.CR.CodeCR, .libelle = r.CR.LibelleCR, .ins_histo = New List(Of INS)}
        ' For an unknown identity INDIVIDU is Nothing, which leaves only the code, the label and
        ' an empty history.
        If r.INDIVIDU IsNot Nothing Then
            individu.ins_actif = ins(r.INDIVIDU.INSACTIF)
            If r.INDIVIDU.INSHISTO IsNot Nothing Then individu.ins_histo.AddRange(r.INDIVIDU.INSHISTO.Select(ins))
            individu.nom_naissance = r.INDIVIDU.TIQ.NomNaissance
            individu.prenom = r.INDIVIDU.TIQ.Prenom
            individu.prenoms = r.INDIVIDU.TIQ.ListePrenom
            individu.sexe = r.INDIVIDU.TIQ.Sexe
            individu.DateNaissance = r.INDIVIDU.TIQ.DateNaissance
            individu.LieuNaissance = r.INDIVIDU.TIQ.LieuNaissance
            ' The NIR of the individual is the number of the active INS.
            individu.NirIndividu = individu.ins_actif.num_identifiant
        End If
        Return individu
    End Function

    Private Function rechercherParTraits(traits As TraitsDIdentite) As Resultat
        ' A new client per call, with headers built without the Vitale card, since this search
        ' uses identity traits only.
        Dim client As New CIRServiceClient
        preparerEnTetes(client.Endpoint, False)
        Return client.rechercherInsAvecTraitsIdentite(New rechercherInsAvecTraitsIdentite With {.Security = New SecurityHeaderType, .ContexteLPS = contexte(),
            .MessageID = createMessageID(), .ContexteBAM = Create_Bam(type_Id_National & id_National), .RECSANSVITALE = traits}).RESULTAT
    End Function

    Public Sub ins()
        ' A known identity must give code "00".
        Dim connu As Resultat = rechercherParTraits(New TraitsDIdentite With {.NomNaissance = "DUPONT", .Prenom = "JEAN", .Sexe = "M", .DateNaissance = "1980-01-15"})
        resultat("INS par traits, identité connue", connu.CR.CodeCR = "00", connu.CR.CodeCR & " " & connu.CR.LibelleCR)
        Dim individu As INDIVIDU_INS = versIndividu(connu)
        ' The result screen is shown only when an individual came back.
        If connu.INDIVIDU IsNot Nothing Then
            Dim ecran As New ResultINS(individu)
            ecran.Show()
            capturer("resultat-ins")
            ecran.Close()
        End If
        Dim inconnu As Resultat = rechercherParTraits(New TraitsDIdentite With {.NomNaissance = "INCONNU", .Prenom = "PERSONNE", .Sexe = "F", .DateNaissance = "1990-05-05"})
        ' An unknown identity must give code "01" and no individual. And evaluates both sides.
        resultat("INS par traits, identité inconnue", inconnu.CR.CodeCR = "01" And inconnu.INDIVIDU Is Nothing, inconnu.CR.CodeCR & " " & inconnu.CR.LibelleCR)

        Dim client As New CIRServiceClient
        ' This search uses the card, so the headers are built with the Vitale card.
        preparerEnTetes(client.Endpoint, True)
        Dim parCarte As Resultat = client.rechercherInsAvecCarteVitale(New rechercherInsAvecCarteVitale With {.Security = New SecurityHeaderType, .ContexteLPS = contexte(),
            .MessageID = createMessageID(), .ContexteBAM = Create_Bam(type_Id_National & id_National),
            .RECVITALE = New Beneficiaire1 With {.MatriculeIndividu = New Matricule With {.NumIdentifiant = VITALE.assure.Fields(VITALE_NUMERO_IMMAT), .Cle = VITALE.assure.Fields(VITALE_CLE_MATRICULE), .TypeMatricule = "NIR"},
                .NomNaissance = VITALE.benef(1).Fields(VITALE_NOM_PATRO), .DateNaissance = getDateText_YYYY_MM_DD_FromXMLDate(VITALE.benef(1).Fields(VITALE_DATE_NAISSANCE)), .RangNaissance = "1"}}).RESULTAT
        ' AndAlso reads INDIVIDU only once the code is "00", and the detail text guards a missing
        ' INDIVIDU with If.
        resultat("INS par carte Vitale", parCarte.CR.CodeCR = "00" AndAlso parCarte.INDIVIDU.INSACTIF.IdIndividu.NumIdentifiant = VITALE.assure.Fields(VITALE_NUMERO_IMMAT),
                 parCarte.CR.CodeCR & " " & If(parCarte.INDIVIDU Is Nothing, "", parCarte.INDIVIDU.INSACTIF.IdIndividu.NumIdentifiant & " OID " & parCarte.INDIVIDU.INSACTIF.OID))

        ' The INS received is kept in the host's base and checked against later documents.
        Dim fichier As String = Path.Combine(basePath, "ins.mdb")
        ' The base is removed so each run starts from an empty one before the table is created.
        If File.Exists(fichier) Then File.Delete(fichier)
        Dim db As DAO.Database = DAODBEngine_definst.CreateDatabase(fichier, "")
        db.Execute("CREATE TABLE ins_patient (num_patient LONG, ins TEXT(50), emetteur TEXT(255), date_maj DATETIME)")
        ' The INS kept comes from the traits search (individu), not from the card search. It needs
        ' that search to have found the person, or ins_actif is Nothing.
        Dim insRecu As String = individu.ins_actif.num_identifiant & individu.ins_actif.cle
        ' Patient 1 is given two different INS values: the first must be kept (True), and the
        ' second, for the same patient, must be refused (False).
        Dim premier As Boolean = verifierNirINSRecu(db, 1, New DMPLibrary.Tools.CDAReader.unePersonne With {.id = insRecu}, "INSi")
        Dim autre As Boolean = verifierNirINSRecu(db, 1, New DMPLibrary.Tools.CDAReader.unePersonne With {.id = "2850269123789" & "95"}, "laboratoire")
        resultat("INS reçu vérifié", premier And Not autre, "INS " & insRecu & " gardé, un autre INS pour le même patient signalé")
        db.Close()
    End Sub

    ' ---------------------------------------------------------------- attending doctor
    Private Function lireMT(nir As String, cle As String, dateNai As String) As SI_INFOMT_SI_INFOMT
        Dim client As New DMTServiceClient
        preparerEnTetes(client.Endpoint, True)
        ' LireMT takes its headers in a different order from the other services: context,
        ' security, BAM, then message id.
        Return client.LireMT(contexte(), New SecurityHeaderType, Create_Bam(type_Id_National & id_National), createMessageID(),
            New SI_REQMT_SI_REQMT With {.Temps = Now, .BENEFICIAIRE = New Beneficiaire_SI_REQMT With {.Nir = New Matricule_SI_REQMT With {.Num = nir, .Cle = cle}, .DateNai = dateNai, .RangNai = "1"}})
    End Function

    Public Sub medecintraitant()
        Dim nir As String = VITALE.assure.Fields(VITALE_NUMERO_IMMAT), cle As String = VITALE.assure.Fields(VITALE_CLE_MATRICULE)
        Dim avant As SI_INFOMT_SI_INFOMT = lireMT(nir, cle, "1980-01-15")
        ' Before the declaration the patient must have no attending doctor, which is code "01".
        resultat("médecin traitant avant déclaration", avant.MESSAGE.Code = "01", avant.MESSAGE.Code & " " & avant.MESSAGE.Libelle)

        ' Fields 4 and 5 of bloc1cps are the CPS surname and first name, because bloc puts its
        ' arguments from field 1 onward: typeId, id, cle, nom, prenom.
        Dim ecran As New DMTinterface(bloc1cps.Fields(4), bloc1cps.Fields(5))
        ecran.Show()
        c(ecran, "Check_Info").Checked = True
        c(ecran, "Check_Confirm").Checked = True
        capturer("declaration-medecin-traitant")
        ' The transmit button must be enabled once both consent boxes are checked.
        resultat("consentement du patient", c(ecran, "btnTransmettre").Enabled, "les deux cases cochées permettent la transmission")
        c(ecran, "btnTransmettre").PerformClick()
        ' The declaration is sent by the host itself only when the consent screen closes with OK.
        If ecran.DialogResult = DialogResult.OK Then
            Dim client As New DMTServiceClient
            preparerEnTetes(client.Endpoint, True)
            ' The patient's identity comes from the current patient, with the birth date as
            ' yyyyMMdd and rank 1. The practitioner's name comes from the CPS fields.
            Dim declaration As New type_teledeclarerMT With {
                .donneesVitale = New type_donnees_vitale With {.beneficiaire = New type_beneficiaire With {.identite = New type_identite With {
                    .NIRcertifie = New type_NIRcertifie With {.Value = nir, .cle = cle},
                    .nomDetaille = New type_nomDetaille With {.nomUsuel = HoteExemple.PatientCourant.nom, .prenom = HoteExemple.PatientCourant.prenom},
                    .dateNaissance = New type_naissance With {.Value = HoteExemple.PatientCourant.datenais, .rang = "1"}}}},
                .donneesCPS = New type_donnees_CPS With {.porteur = New type_porteur With {.nomPatronymique = bloc1cps.Fields(4), .prenomUsuel = bloc1cps.Fields(5)}}}
            Dim reponse As type_teledeclarerMTResponse = client.TeledeclarerMT(contexte(), Create_Bam(type_Id_National & id_National), New SecurityHeaderType, createMessageID(), declaration)
            resultat("déclaration", reponse.REPMTRAIT IsNot Nothing AndAlso reponse.REPMTRAIT.DECLARATION.Numero <> "", "déclaration n° " & reponse.REPMTRAIT.DECLARATION.Numero)
        Else
            resultat("déclaration", False, "écran de consentement non validé")
        End If
        ecran.Close()
        Dim apres As SI_INFOMT_SI_INFOMT = lireMT(nir, cle, "1980-01-15")
        ' After the declaration the code must be "00", and the doctor named must be the CPS
        ' holder.
        resultat("médecin traitant après déclaration", apres.MESSAGE.Code = "00" AndAlso apres.BENEFICIAIRE.IMT.NomUsage = bloc1cps.Fields(4),
                 apres.MESSAGE.Libelle & If(apres.BENEFICIAIRE.IMT Is Nothing, "", " : Dr " & apres.BENEFICIAIRE.IMT.NomUsage & " " & apres.BENEFICIAIRE.IMT.Prenom))

        ' The outside programs' entry points stop at the licence check, whose stand-in always refuses.
        dernierMessage = ""
        declarationMedecinTraitant()
        resultat("déclaration par le programme extérieur", dernierMessage.Contains("déclaration médecin traitant"), "refus de la licence : " & dernierMessage)
        dernierMessage = ""
        historiqueDesRemboursements()
        resultat("historique des remboursements", dernierMessage.Contains("historique des remboursements"), "refus de la licence : " & dernierMessage)
    End Sub

    ' ---------------------------------------------------------------- rights
    Private Function acquerir(nir As String, cle As String) As Reponse_SE_INFO_ADR
        ' The factory reads the endpoint configuration named "ADR". Headers are prepared on the
        ' factory's endpoint before the channel is created.
        Dim fabrique As New ChannelFactory(Of ADRServicePortType)("ADR")
        preparerEnTetes(fabrique.Endpoint, True)
        Return fabrique.CreateChannel().acquerirLesDroits(New acquerirLesDroitsRequest With {.Security = New SecurityHeaderType, .ContexteLPS = contexte(),
            .MessageID = createMessageID(), .ContexteBAM = Create_Bam(type_Id_National & id_National),
            .ASSURE = New Assure_SE_REQ_ADR With {.NIRassure = New Matricule_SE_REQ_ADR With {.Num = nir, .Cle = cle}}}).REPONSE
    End Function

    Public Sub droits()
        Dim malForme As String = "18001751234"
        ' An 11-character NIR must fail validation and get no computable key. And evaluates both
        ' sides.
        resultat("NIR mal formé", Not accesAdr.isNirEtCleValide(malForme, "60") And accesAdr.getCleNir(malForme) = "", malForme & " : pas de clé calculable, la demande n'est pas envoyée")
        Dim nir As String = VITALE.assure.Fields(VITALE_NUMERO_IMMAT), cle As String = VITALE.assure.Fields(VITALE_CLE_MATRICULE)
        Dim reponse As Reponse_SE_INFO_ADR = acquerir(nir, cle)
        ' The insured on the card must get code "00" and the name DUPONT.
        resultat("droits de l'assuré", reponse.CompteRendu.CodeduDiagnostic = "00" AndAlso reponse.BeneficiaireDeSoins.NomUsuel = "DUPONT",
                 reponse.CompteRendu.LibelleduDiagnostic & If(reponse.BeneficiaireDeSoins Is Nothing, "", " : " & reponse.BeneficiaireDeSoins.NomUsuel & " " & reponse.BeneficiaireDeSoins.Prenom &
                 ", déclaration de médecin traitant : " & reponse.BeneficiaireDeSoins.SituationAdministrativeAMO.CodeExistenceDeclarationdeMTt))
        ' Sets the library-wide flag only when a beneficiary came back; the value "1" means a
        ' declaration exists.
        If reponse.BeneficiaireDeSoins IsNot Nothing Then ADR_existenceDeclarationMedecinTraitant = (reponse.BeneficiaireDeSoins.SituationAdministrativeAMO.CodeExistenceDeclarationdeMTt = "1")
        ' An unknown NIR must give code "01".
        Dim inconnu As Reponse_SE_INFO_ADR = acquerir("2850269123789", "95")
        resultat("droits d'une personne inconnue", inconnu.CompteRendu.CodeduDiagnostic = "01", inconnu.CompteRendu.LibelleduDiagnostic)
    End Sub
End Module
