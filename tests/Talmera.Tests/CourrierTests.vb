Imports System.Net
Imports System.Net.Sockets
Imports System.Windows.Forms
Imports Talmera

''' <summary>
''' La relève MSSanté du menu (frmChoixUtil.receptionMsSante, bouton RecepAPI) sur le serveur de remplacement
''' stubs/MSSanteServer, dans une installation neuve (Programme) ouverte ici comme frmNomMed l'ouvre : la pièce
''' jointe HPRIM, le compte rendu de biologie CDA (patient inconnu, frm_pb_patient) et le volet de synthèse (VSM).
''' </summary>
Public Class CourrierTests
    Implements IDisposable

    Private Const Boite As String = "medecin@cabinet.mssante.test"
    Private ReadOnly installation As New Programme()
    Private ReadOnly donnees As String = Programme.Donnees()
    Private ReadOnly boites As String
    Private ReadOnly serveur As MSSanteServer.ServeurMSSante
    ''' <summary>Les fenêtres que la relève a ouvertes, dans l'ordre, par leur type.</summary>
    Private ReadOnly vues As New List(Of String)

    Public Sub New()
        boites = Path.Combine(installation.Dossier, "boites")
        Directory.CreateDirectory(Path.Combine(boites, Boite))
        Dim ecoute As New TcpListener(IPAddress.Loopback, 0)
        ecoute.Start()
        Dim port As Integer = CType(ecoute.LocalEndpoint, IPEndPoint).Port
        ecoute.Stop()
        serveur = New MSSanteServer.ServeurMSSante(boites, port)
        serveur.Demarrer()
        File.AppendAllText(Path.Combine(installation.Dossier, "Talmera.ini"), String.Join(vbCrLf, "", "[MsSante]", "active=1",
                           "url=http://127.0.0.1:" & port, "emails=" & Boite & ":1:100", "certificat=" & Path.Combine(donnees, "mail", "certificat-mssante.p12"), ""))
        installation.Executer("basecom", "UPDATE medecin_base SET nom = 'CARDIO', prenom = 'Felix' WHERE num = 100")
        ' Ce que MDIPrincipal et frmNomMed posent avant le menu.
        CommunicationLibrary.Outils.Communication_librairie = New Interface_Communication_Entree
        chemin = installation.Dossier
        nomBaseHPRIM = "hprim.mdb"
        Demarrage()
        cheminHPRIM = chemin
        init_work(cheminHPRIM)
        nomTableHPRIM = "hprim" : NomTableMedCorresp = "medecinCorresp" : NomTablePatCorresp = "patientCorresp" : nomTableCode = "tableCode"
        nomChampMessTraites = "messTraites2" : nomChampTraite = "traite" : nomContenu = "contenu" : nomExtension = "extension"
        nomDate = "dateEnvoi" : nom_num_teltarex = "num_hprim_data" : nomChampConsulte = "consulte2" : nomChampProp = "prop2" : nomChampPatConnu = "pat_connu2"
        ouverture_bases()
        cheminDirHPRIM = Path.Combine(chemin, "hprim")
        CommunicationLibrary.traiterMessage.CDAEnCours = Nothing
        ' Bases qu'un test précédent a pu ouvrir à la demande, dans son installation.
        db_loinc = Nothing : db_med = Nothing : interface_vidal = Nothing
        ' Le patient qu'un test précédent a chargé : un programme qui démarre n'en tient aucun.
        patient = Nothing
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        serveur.Arreter()
        installation.Dispose()
    End Sub

    ''' <summary>
    ''' Dépose les messages dans la boîte puis relève comme le bouton RecepAPI ; répond aux fenêtres qui s'ouvrent :
    ''' patient inconnu (créé), volet de synthèse (intégré), message d'erreur (fermé, son texte gardé dans vues).
    ''' </summary>
    Private Sub Relever(ByVal ParamArray messages() As String)
        For Each m As String In messages
            File.Copy(Path.Combine(donnees, m), Path.Combine(boites, Boite, Guid.NewGuid().ToString("N") & ".eml"))
        Next
        ' Le programme lit et écrit ses dates en jj/mm/aaaa (il tourne en français).
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("fr-FR")
        ' La fenêtre principale, que montrent les écrans de la relève, sans son chargement (le démarrage, fait ici).
        Dim cache As Reflection.BindingFlags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance Or Reflection.BindingFlags.Static
        CType(GetType(System.ComponentModel.Component).GetProperty("Events", cache).GetValue(Global.Talmera.My.MyProject.Forms.MDIPrincipal), System.ComponentModel.EventHandlerList)(GetType(Form).GetField("LoadEvent", cache).GetValue(Nothing)) = Nothing
        Using minuterie As New Timer With {.Interval = 200}
            AddHandler minuterie.Tick, Sub()
                                           For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
                                               If Not f.Visible Or TypeOf f Is MDIPrincipal Then Continue For
                                               ' L'écran du patient inconnu se répond une fois son message posé (patient "XXX" à l'ouverture).
                                               If TypeOf f Is frm_pb_patient AndAlso CType(f, frm_pb_patient).label_info.Text.Contains("XXX") Then Continue For
                                               vues.Add(f.GetType().Name & ":" & f.Text)
                                               If TypeOf f Is frm_pb_patient Then
                                                   vues.Add(CType(f, frm_pb_patient).label_info.Text)
                                                   CType(f, frm_pb_patient)._SSChoix_0.PerformClick()
                                                   CType(f, frm_pb_patient).bouton_continuer.PerformClick()
                                               ElseIf TypeOf f Is VSM Then
                                                   ' Une intégration qui échoue se note (son erreur) et ferme l'écran, pour que la relève finisse.
                                                   Try
                                                       CType(f, VSM).btIntegrer.PerformClick()
                                                   Catch ex As Exception
                                                       vues.Add(ex.Message)
                                                       f.Close()
                                                   End Try
                                               Else
                                                   vues.AddRange(f.Controls.Cast(Of Control)().Select(Function(c) c.Text))
                                                   f.Close()
                                               End If
                                           Next
                                       End Sub
            minuterie.Start()
            ' Le menu sans sa fenêtre : son constructeur montre MDIPrincipal, que receptionMsSante n'emploie pas.
            CType(Runtime.Serialization.FormatterServices.GetUninitializedObject(GetType(frmChoixUtil)), frmChoixUtil).receptionMsSante()
        End Using
        ' Une fenêtre TALMERA visible ferait croire au programme lancé par un autre test qu'il tourne déjà. Les
        ' messages traités ensuite la retirent de l'écran, où elle prendrait les clics et l'activation du programme.
        Global.Talmera.My.MyProject.Forms.MDIPrincipal.Hide()
        Application.DoEvents()
    End Sub

    <Fact>
    Public Sub UnePieceJointeHprimPrendUnNomQueLEcranDesResultatsListe()
        Relever("mail/mssante/" & Boite & "/1-hprim.eml")
        Dim recu As String = Assert.Single(Directory.GetFiles(cheminDirHPRIM))
        Assert.Matches("resutext\d{8}_\d\dh\d\dh\d\d\.hpr$", recu)
        Assert.StartsWith("DUR001", File.ReadAllText(recu))
        Assert.Empty(vues)
        Assert.Single(Directory.GetFiles(Path.Combine(boites, Boite), "*.lu"))
    End Sub

    ''' <summary>Une boîte inscrite sans médecin (« adresse:1 », comme les paramètres l'écrivent) ou sans indicateur est relevée.</summary>
    <Fact>
    Public Sub UneBoiteSansMedecinOuSansIndicateurEstRelevee()
        Dim ini As String = Path.Combine(installation.Dossier, "Talmera.ini")
        For Each inscription As String In {Boite & ":1", Boite}
            File.WriteAllText(ini, Text.RegularExpressions.Regex.Replace(File.ReadAllText(ini), "emails=[^\r\n]*", "emails=" & inscription))
            Relever("mail/mssante/" & Boite & "/1-hprim.eml")
        Next
        Assert.Empty(vues)
        Assert.Equal(2, Directory.GetFiles(cheminDirHPRIM).Length)
    End Sub

    ''' <summary>Mme MARTIN (née DURAND), la patiente des messages, déjà au dossier sous le numéro 2.</summary>
    Private Sub CreerPatiente()
        installation.Executer("basepat", "INSERT INTO patient_data (num, nom, prenom, nom_naissance, date_nais, annule, ant_med, ant_chir, ant_famil, post_it, fact_famil, fact_pro, Allergie, Pathologie) " &
                              "VALUES (2, 'MARTIN', 'Marie', 'DURAND', '1976-04-14 00:00:00', 0, '', '', '', '', '', '', '', '')")
    End Sub

    <Fact>
    Public Sub UnVoletDeSyntheseSIntegreAuDossierDuPatient()
        CreerPatiente()
        installation.Executer("basesemp", "INSERT INTO t4b (num, f2, f3) VALUES (57, 'METFORMINE 500 mg cp', 61266250), (58, 'AMOXICILLINE 1 g cp', 60234100)")
        Relever("courrier/3-vsm.eml")
        Assert.Equal({"VSM:VSM"}, vues.Distinct())
        Assert.Equal("Infarctus" & Chr(1) & "I21" & vbCrLf & "|Anticoagulant : surveiller l'INR" & vbCrLf & "|Exposition à l'amiante" & vbCrLf,
                     Assert.Single(installation.Lire("basepat", "SELECT ant_med, post_it, fact_pro FROM patient_data WHERE num = 2")))
        Assert.Contains("$58$", Assert.Single(installation.Lire("basepat", "SELECT Allergie FROM patient_data WHERE num = 2")))
        Assert.Equal("2|METFORMINE 500 mg cp|True", Assert.Single(installation.Lire("basedocu", "SELECT num_patient, nom, chronique FROM docu_data")))
    End Sub

    ''' <summary>Un volet qui redit un traitement (même code) n'en montre et n'en prescrit qu'un.</summary>
    <Fact>
    Public Sub UnTraitementQueLeVoletRepeteNeSePrescritQuUneFois()
        CreerPatiente()
        Dim vsm As String = File.ReadAllText(Path.Combine(donnees, "courrier", "3-vsm.eml"))
        Dim traitement As String = Text.RegularExpressions.Regex.Match(vsm, "<entry><substanceAdministration.*?</entry>", Text.RegularExpressions.RegexOptions.Singleline).Value
        Dim repete As String = Path.Combine(installation.Dossier, "traitement-repete.eml")
        File.WriteAllText(repete, vsm.Replace(traitement, traitement & traitement.Replace("matin et soir", "le midi")))
        Relever(repete)
        Assert.Equal({"VSM:VSM"}, vues.Distinct())
        Assert.Equal("2|METFORMINE 500 mg cp|True", Assert.Single(installation.Lire("basedocu", "SELECT num_patient, nom, chronique FROM docu_data")))
    End Sub

    ''' <summary>
    ''' Une allergie du dossier à une UV sortie de la base est ôtée (message), la suivante reste, comme l'allergie
    ''' médicamenteuse du dossier ; celle du volet, d'un code absent de la base, s'ajoute sans numéro de produit.
    ''' </summary>
    <Fact>
    Public Sub UneAllergieInconnueDeLaBaseEstOteeEtLaSuivanteGardee()
        CreerPatiente()
        installation.Executer("basesemp", "INSERT INTO t00 (num, f0, f1, fg) VALUES (594, '000059', 'UV59', 'PENICILLINE G'); INSERT INTO t4b (num, f0, f2, f3) VALUES (595, '000059', 'PENICILLINE G', 60000001)")
        installation.Executer("basepat", "UPDATE patient_data SET Allergie = '¤1¤$2$7$594$¤$1$595$¤$0$¤$0$¤' WHERE num = 2")
        ' La base des médicaments, qu'une ordonnance ou un volet intégré plus tôt laisse ouverte.
        Teleservices.BaseUtil.OuvertureBase(db_med, chemin_local & "basesemp.mdb")
        Relever("courrier/3-vsm.eml")
        Assert.Contains("VSM:VSM", vues)
        Assert.StartsWith("¤1¤$1$594$¤$2$595$0$¤", Assert.Single(installation.Lire("basepat", "SELECT Allergie FROM patient_data WHERE num = 2")))
    End Sub

    ''' <summary>
    ''' Le dossier que l'hôte remet à l'écran du volet (creerStructureDonneesVSM_Base, pour le patient que la relève
    ''' a chargé) porte l'allergie du patient à une substance.
    ''' </summary>
    <Fact>
    Public Sub LeDossierRemisAuVoletPorteLAllergieAUneSubstance()
        CreerPatiente()
        installation.Executer("basesemp", "INSERT INTO t54 (num, f0, f2) VALUES (541, '00541', 'PARACETAMOL')")
        installation.Executer("basepat", "UPDATE patient_data SET Allergie = '¤1¤$0$¤$0$¤$1$541$¤$0$¤' WHERE num = 2")
        Teleservices.BaseUtil.OuvertureBase(db_med, chemin_local & "basesemp.mdb")
        num_patient = 2
        Assert.Equal({"PARACETAMOL"}, mVSMTeltarex.creerStructureDonneesVSM_Base().allergies.Select(Function(a) a.agent))
    End Sub

    ''' <summary>
    ''' Sans prescripteur, le compte rendu va au médecin de la boîte (100) sans rien demander ; dans une boîte sans médecin,
    ''' un prescripteur inconnu se demande, et le médecin choisi à la souris dans le programme lancé le reçoit.
    ''' </summary>
    <Fact>
    Public Sub UnCompteRenduSansPrescripteurVaAuMedecinDeLaBoiteEtUnPrescripteurInconnuSeDemande()
        CreerPatiente()
        Dim cda As String = File.ReadAllText(Path.Combine(donnees, "mail", "mssante", Boite, "2-cda.eml"))
        Dim prescripteur As String = Text.RegularExpressions.Regex.Match(cda, "<participant typeCode=""REF"">.*?</participant>", Text.RegularExpressions.RegexOptions.Singleline).Value
        Dim sansPrescripteur As String = Path.Combine(installation.Dossier, "sans-prescripteur.eml")
        File.WriteAllText(sansPrescripteur, cda.Replace(prescripteur, ""))
        Relever(sansPrescripteur)
        Assert.Empty(vues)
        Assert.Equal({"100"}, installation.Lire("basepat", "SELECT num_medecin FROM bio_data WHERE num_patient = 2"))

        Dim ini As String = Path.Combine(installation.Dossier, "Talmera.ini")
        File.WriteAllText(ini, File.ReadAllText(ini).Replace(Boite & ":1:100", Boite & ":1:"))
        File.WriteAllText(Path.Combine(boites, Boite, "prescripteur-inconnu.eml"), cda.Replace("CRBIO-42", "CRBIO-43").Replace(prescripteur, prescripteur.Replace("CARDIO", "INCONNU")))
        ' Du programme lancé, à la souris : la tuile de relève, puis Continuer sur le premier médecin de la liste.
        Environment.SetEnvironmentVariable("LANG", "fr_FR.UTF-8")
        installation.Executer("hprim", "UPDATE tableCode SET verrouTalmera = 0, nom = 'CARDIO', prenom = 'Felix', cabinet = 'Cabinet des Lilas' WHERE num = 1")
        installation.Lancer("CARDIO Felix")
        Ecran.Menu()
        Ecran.Cliquer(Ecran.Voisines(Ecran.Trouver("Réception ApiCrypt"))(0))
        Assert.True(Ecran.Attendre("Le médecin INCONNU.Felix n'est pas répertorié comme médecin utilisant Teltarex...", 60))
        Ecran.Cliquer(Ecran.Trouver("Continuer"))
        Assert.True(Ecran.Jusqua(Function() installation.Lire("basepat", "SELECT num_medecin FROM bio_data WHERE num_patient = 2").Count = 2))
        Assert.Equal({"100", "100"}, installation.Lire("basepat", "SELECT num_medecin FROM bio_data WHERE num_patient = 2"))
        ' Le choix du médecin, fait au démarrage, ne revient pas devant le menu, qui revient agrandi et devant.
        Assert.Equal(0, Ecran.Nombre("NOM D'UTILISATEUR :"))
        Assert.True(Ecran.Attendre("TALMERA - [Mode d'utilisation]"))
        Assert.True(Ecran.Jusqua(Function() Ecran.Devant("Mode d'utilisation")))
    End Sub

    <Fact>
    Public Sub UnCompteRenduPourUnPatientInconnuLeCreeRangeSesResultatsEtSaNouvelleVersionLesRemplace()
        Relever("mail/mssante/" & Boite & "/2-cda.eml", "mail/mssante/" & Boite & "/2-cda.eml")
        Assert.Single(vues, Function(v) v.StartsWith("frm_pb_patient:"))
        Assert.Contains("Le patient MARTIN Marie né(e) le 14/04/1976 n'est pas répertorié dans les bases d'Teltarex...", vues)
        Dim patient As String = Assert.Single(installation.Lire("basepat", "SELECT num, nom, nom_naissance, nir FROM patient_data WHERE annule = 0"))
        Dim num As String = patient.Split("|"c)(0)
        Assert.Equal(num & "|MARTIN|DURAND|276041475012311", patient)
        Dim examen As String = Assert.Single(installation.Lire("basepat", "SELECT num, num_medecin, date_preleve, nom FROM bio_data WHERE num_patient = " & num))
        Assert.EndsWith("|100|02/03/2024|Glucose : 5.2  -  Groupe ABO : A positif", examen)
        Assert.Equal({"5.2", "A positif"}, installation.Lire("basevar", "SELECT valeur FROM var_data WHERE num_patient = " & num & " ORDER BY num"))
        Dim documents As List(Of String) = installation.Lire("basepat", "SELECT num FROM dessin_data WHERE extension = 'xml' AND num_patient = " & num)
        Assert.Contains("<ClinicalDocument", File.ReadAllText(Path.Combine(chemin, "basedoc", documents(0) & ".xml")))
        ' Le second envoi du même document (même id) remplace l'examen du premier, qui reste à l'historique marqué remplacé.
        Dim id As String = "40." & examen.Split("|"c)(0)
        Assert.Equal({id & "|1.2.250.1.999.1.CRBIO-42|Remplacé", "30." & documents(0) & "||", id & "|1.2.250.1.999.1.CRBIO-42|", "30." & documents(1) & "||"},
                     installation.Lire("hprim", "SELECT id, uuid, commentaires FROM hprim ORDER BY numMess"))
    End Sub

End Class
