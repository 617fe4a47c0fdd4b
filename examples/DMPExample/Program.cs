// The shared-record library's jobs, called the way a host program would: it sets the BaseService
// fields and calls each job in turn against the DMPServer stand-in, printing what comes back.
using System;
using System.Configuration;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Security.Cryptography.X509Certificates;
using System.Windows.Forms;
using System.Xml.Linq;
using DMPLibrary.Authentication;
using DMPLibrary.DocumentRegistry_Service2;
using DMPLibrary.HabilitationService;
using DMPLibrary.PatientsSpecificService;
using DMPLibrary.ServicesDMP;
using DMPLibrary.SoapService;
using DMPServer;

namespace DMPExample
{
    static class Program
    {
        /// <summary>
        /// OID family of the patient id, set on every job by preparer and used in the registry
        /// query's patient id.
        /// </summary>
        const string oidNIR = "1.2.250.1.213.1.4.8";
        /// <summary>
        /// The first NIR gets a record and a deposited document during the run; the second is never
        /// given to the server's store.
        /// </summary>
        const string nirConnu = "2760414750123", nirInconnu = "1850575123456";
        /// <summary>
        /// ebRIM namespace, used to pick entries and their parts out of stored-query replies.
        /// </summary>
        static readonly XNamespace rim = "urn:oasis:names:tc:ebxml-regrep:xsd:rim:3.0";

        static void Main()
        {
            // The jobs write their request and response dumps in the current folder: the program's own.
            Environment.CurrentDirectory = AppDomain.CurrentDomain.BaseDirectory;
            // The certificate folder serves both the server and the authorities file whose root is
            // installed.
            string certificats = ConfigurationManager.AppSettings["DossierCertificats"];
            using (ServeurDMP serveur = new ServeurDMP(ConfigurationManager.AppSettings["DMP_Domain"], certificats))
            {
                // The static domain is set from the server before any job is created.
                SoapServiceBase.DMP_Domain = serveur.domaine;
                Console.WriteLine("Service DMP : " + SoapServiceBase.DMP_Domain);
                X509Certificate2 racine = installerRacine(Path.Combine(certificats, Certificats.FichierAutorites));
                // Started before the jobs so that message boxes they open are answered; the
                // finally block disposes it and removes the installed root, even when a job
                // throws.
                Timer fermeture = fermerDialogues();
                try
                {
                    executer(serveur);
                }
                finally
                {
                    fermeture.Dispose();
                    // Removes the same certificate that installerRacine added to the user's root
                    // store.
                    X509Store magasin = new X509Store(StoreName.Root, StoreLocation.CurrentUser);
                    magasin.Open(OpenFlags.ReadWrite);
                    magasin.Remove(racine);
                    magasin.Close();
                }
            }
        }

        static void executer(ServeurDMP serveur)
        {
            // Input made for the run: the patient whose record is created (read by Load_XML), one
            // patient the store does not know, and a document deposited in the first one's record.
            File.WriteAllText("patient.xml", "<patient><NIR_Assure>" + nirConnu + "</NIR_Assure><sexePatient>F</sexePatient><nom_Usuel>DURAND</nom_Usuel></patient>");
            // Dated two days back, so it falls inside the seven-day window of the later listing
            // and gives the registry search an entry to find.
            Document depose = serveur.magasin.deposerDocument(nirConnu, "1.2.250.1.999.1.1.7", "Compte rendu de biologie", DateTime.Now.AddDays(-2));

            titre("Statut du DMP d'un patient encore inconnu");
            // Status read before creation, for comparison with the one read afterwards.
            afficherInfos(preparer(new CreationPatient(), nirConnu).getInfosPatient(false));

            titre("Création du DMP (patient.xml)");
            // An empty INS: creation takes the patient from patient.xml.
            preparer(new CreationPatient(), "").launchExample(false);

            titre("Statut après création, puis statut du patient inconnu");
            afficherInfos(preparer(new CreationPatient(), nirConnu).getInfosPatient(false));
            afficherInfos(preparer(new CreationPatient(), nirInconnu).getInfosPatient(false));

            titre("Recherche par nom : DURAND Mariequasix, puis MARTIN Paul");
            // One object serves both searches; only the name fields change between calls.
            VerifierPatient recherche = preparer(new VerifierPatient(), "");
            recherche.nom_Usuel = "DURAND";
            recherche.prenom_Beneficiaire = "Mariequasix";
            Console.WriteLine("=> trouvé : " + recherche.rechercherPatient(false));
            recherche.nom_Usuel = "MARTIN";
            recherche.prenom_Beneficiaire = "Paul";
            Console.WriteLine("=> trouvé : " + recherche.rechercherPatient(false));

            titre("Certification du NIR connu, puis d'un NIR inconnu");
            foreach (string nir in new[] { nirConnu, nirInconnu })
            {
                // A new object per NIR, each with the same birth date and rank; insc receives, by
                // ref, the individual NIR the check returns.
                VerifierPatient certification = preparer(new VerifierPatient(), "");
                certification.date_Naissance = "14/04/1976";
                certification.rang = "1";
                string insc = "";
                bool certifie = certification.verifierPatient(false, ref insc, nir, "");
                Console.WriteLine("=> NIR " + nir + " certifié : " + certifie + ", NIR individu : " + insc);
            }

            titre("Autorisation médecin traitant accordée");
            // Granted here and withdrawn at the end; after each change the status is reread to
            // show its effect.
            Console.WriteLine("=> " + preparer(new SetAuthorization(), nirConnu).launchExample(false, actionType.AJOUT, true));
            afficherInfos(preparer(new CreationPatient(), nirConnu).getInfosPatient(false));

            titre("Accès web du patient créé deux fois (la seconde, il existe déjà)");
            // Run twice: the second call meets an access that already exists.
            for (int i = 0; i < 2; i++)
                Console.WriteLine("=> accès : " + preparer(new CreationPatient(), nirConnu).creerAccesPatient(false, otpChannelTypeEnum.MAIL, "marie.durand@example.org"));

            titre("Patients avec des documents déposés depuis 7 jours");
            PatientListData[] liste = null;
            // The start date goes as yyyyMMdd; the list comes back by ref and may stay null, which
            // the print below treats as empty.
            bool lu = preparer(new CreationPatient(), "").getListePatientDocDeposeDepuisDateDate(false, DateTime.Now.AddDays(-7).ToString("yyyyMMdd"), ref liste);
            Console.WriteLine("=> " + lu + " : " + string.Join(", ", (liste ?? new PatientListData[0]).Select(p => p.ins + " " + p.nom + " " + p.prenom)));

            titre("Registre : métadonnées du document, mise à jour, relecture");
            UpdateMetadonneesDocument registre = preparer(new UpdateMetadonneesDocument(), nirConnu);
            // First throws InvalidOperationException when the search returns no entry. The same
            // registry object then submits the new version and searches again.
            XElement entree = afficherDocuments(registre.rechercherDocuments(false, rechercheDocuments(nirConnu))).First();
            RegistryResponseType miseAJour = registre.mettreAJourMetadonnees(false, nouvelleVersion(entree, "Compte rendu de biologie (corrigé)"));
            Console.WriteLine("=> mise à jour : " + miseAJour.status);
            afficherDocuments(registre.rechercherDocuments(false, rechercheDocuments(nirConnu)));

            titre("Autorisation retirée");
            Console.WriteLine("=> " + preparer(new SetAuthorization(), nirConnu).launchExample(false, actionType.SUPPRESSION, true));
            afficherInfos(preparer(new CreationPatient(), nirConnu).getInfosPatient(false));
        }

        /// <summary>The caller's fields every job reads: software, structure, patient.</summary>
        static T preparer<T>(T service, string ins) where T : BaseService
        {
            service.lps_oid = "1.2.250.1.999.2";
            service.lps_nom = "DMPExample";
            service.instanceLogiciel = "1";
            service.oidOrganisation = "1.2.250.1.71.4.2.2";
            service.oidNIR = oidNIR;
            service.patientIns = ins;
            service.debugMode = true;
            return service;
        }

        static void titre(string texte)
        {
            Console.WriteLine();
            Console.WriteLine("---- " + texte);
        }

        static void afficherInfos(CreationPatient.tInfosDMP infos)
        {
            // Three outcomes: an error code other than DMPOk, a record that is not active, or an
            // active record with its authorisation and treating-doctor flag.
            if (infos.erreur.CodeErreur != "DMPOk")
                Console.WriteLine("=> " + infos.erreur.CodeErreur + " " + infos.erreur.LibelleErreur);
            else if (infos.statutDMP != CreationPatient.tStatutDMP.ACTIF)
                Console.WriteLine("=> " + CreationPatient.getTextFromStatut(infos.statutDMP));
            else
                Console.WriteLine("=> " + CreationPatient.getTextFromStatut(infos.statutDMP) + " | " + CreationPatient.getAutorisationText(infos.statutAutorisation) + " | médecin traitant : " + infos.autorisationMedecinTraitant);
        }

        static SlotType1 slot(string nom, params string[] valeurs)
        {
            // The values given after the name become the slot's value list.
            return new SlotType1 { name = nom, ValueList = valeurs };
        }

        /// <summary>FindDocuments: the approved document entries of the patient.</summary>
        static AdhocQueryRequest rechercheDocuments(string ins)
        {
            // The patient id slot is quoted: INS "X" gives "'X^^^&1.2.250.1.213.1.4.8&ISO'". Full
            // objects with composed ones are asked for because nouvelleVersion reads
            // ExternalIdentifier and VersionInfo from the returned entries.
            return new AdhocQueryRequest
            {
                ResponseOption = new ResponseOptionType { returnType = ResponseOptionTypeReturnType.LeafClass, returnComposedObjects = true },
                AdhocQuery = new AdhocQueryType
                {
                    id = "urn:uuid:14d4debf-8f97-4251-9a74-a90016b0af0d",
                    Slot = new[] { slot("$XDSDocumentEntryPatientId", "'" + ins + "^^^&" + oidNIR + "&ISO'"),
                        slot("$XDSDocumentEntryStatus", "('urn:oasis:names:tc:ebxml-regrep:StatusType:Approved')") }
                }
            };
        }

        /// <summary>The document entries of a stored query's reply, printed.</summary>
        static XElement[] afficherDocuments(AdhocQueryResponse reponse)
        {
            Console.WriteLine("=> recherche : " + reponse.status);
            // A reply without elements gives no entries; each element is reparsed as an XElement
            // and searched at any depth for ExtrinsicObject.
            XElement[] entrees = (reponse.AllElements ?? new System.Xml.XmlElement[0]).Select(e => XElement.Parse(e.OuterXml))
                .SelectMany(e => e.Descendants(rim + "ExtrinsicObject")).ToArray();
            foreach (XElement e in entrees)
                Console.WriteLine("   document " + e.Attribute("lid").Value + " version " + e.Element(rim + "VersionInfo").Attribute("versionName").Value
                    + " « " + e.Element(rim + "Name").Element(rim + "LocalizedString").Attribute("value").Value + " » " + e.Attribute("status").Value);
            return entrees;
        }

        /// <summary>Update Document Set: a new version of the entry with another title.</summary>
        static SubmitObjectsRequest nouvelleVersion(XElement entree, string nouveauTitre)
        {
            // The new version gets a new entry id but keeps the old lid, which ties it to the same
            // logical document.
            string id = "urn:uuid:" + Guid.NewGuid();
            ExtrinsicObjectType document = new ExtrinsicObjectType
            {
                id = id,
                lid = entree.Attribute("lid").Value,
                mimeType = entree.Attribute("mimeType").Value,
                objectType = entree.Attribute("objectType").Value,
                Name = new InternationalStringType { LocalizedString = new[] { new LocalizedStringType { value = nouveauTitre } } },
                ExternalIdentifier = entree.Elements(rim + "ExternalIdentifier").Select(x => new ExternalIdentifierType
                {
                    id = "urn:uuid:" + Guid.NewGuid(),
                    registryObject = id,
                    identificationScheme = x.Attribute("identificationScheme").Value,
                    value = x.Attribute("value").Value
                }).ToArray()
            };
            // One submission set with one HasMember association to the new entry, whose
            // PreviousVersion slot carries the old entry's versionName.
            return new SubmitObjectsRequest
            {
                RegistryObjectList = new IdentifiableType[]
                {
                    new RegistryPackageType { id = "SubmissionSet01", objectType = "urn:uuid:a54d6aa5-d40d-43f9-88c5-b4633d873bdd" },
                    document,
                    new AssociationType1 { id = "Association01", associationType = "urn:oasis:names:tc:ebxml-regrep:AssociationType:HasMember",
                        sourceObject = "SubmissionSet01", targetObject = id,
                        Slot = new[] { slot("SubmissionSetStatus", "Original"), slot("PreviousVersion", entree.Element(rim + "VersionInfo").Attribute("versionName").Value) } }
                }
            };
        }

        /// <summary>
        /// The service's root authority goes in the user's trusted roots for the run, as a
        /// workstation's install does, so that the pinned chain of the server builds.
        /// </summary>
        static X509Certificate2 installerRacine(string autorites)
        {
            X509Certificate2Collection liste = new X509Certificate2Collection();
            ChargementCertificats.autoritesFichier(autorites, liste);
            // The self-signed certificate of the file is taken as the root; First throws if the
            // file has none.
            X509Certificate2 racine = liste.Cast<X509Certificate2>().First(c => c.Subject == c.Issuer);
            X509Store magasin = new X509Store(StoreName.Root, StoreLocation.CurrentUser);
            magasin.Open(OpenFlags.ReadWrite);
            magasin.Add(racine);
            magasin.Close();
            return racine;
        }

        /// <summary>
        /// The jobs tell some results in a message box: as an unattended host, print each one and
        /// press its button.
        /// </summary>
        static Timer fermerDialogues()
        {
            // A Windows Forms timer ticks through the message loop, which a modal box runs while
            // it is open, so the check every 200 ms happens during the box.
            Timer minuterie = new Timer { Interval = 200 };
            minuterie.Tick += (s, e) =>
            {
                // Copied with ToList first, because closing a form changes Application.OpenForms
                // during the loop.
                foreach (Form dialogue in Application.OpenForms.Cast<Form>().Where(f => f.Modal).ToList())
                {
                    // The message text is read from a non-public field of the dialog's type; when
                    // that field does not exist, an empty text is printed.
                    FieldInfo texte = dialogue.GetType().GetField("msgbox_text", BindingFlags.NonPublic | BindingFlags.Instance);
                    Console.WriteLine("   [boîte de dialogue] " + dialogue.Text + " : " + (texte == null ? "" : texte.GetValue(dialogue)));
                    dialogue.Close();
                }
            };
            minuterie.Start();
            return minuterie;
        }
    }
}
