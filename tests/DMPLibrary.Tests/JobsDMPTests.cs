/*
 * Runs each job of the shared-record library against a fresh local ServeurDMP, with a certificate
 * chain that the ChaineDeTest fixture builds once per class in a temporary folder, trusting its
 * root in the current user's Root store. Every test constructor points the process's current
 * directory at that folder, starts a new server and copies the server's domain into the static
 * SoapServiceBase.DMP_Domain. Tests first seed the server's magasin, usually with dossierConnu.
 * They then run a job prepared by preparer through borne, and check the job's return value
 * together with what the job left in magasin.
 */
using System;
using System.IO;
using System.Linq;
using System.Security.Cryptography.X509Certificates;
using System.Threading.Tasks;
using System.Xml.Linq;
using DMPLibrary.Authentication;
using DMPLibrary.DocumentRegistry_Service2;
using DMPLibrary.HabilitationService;
using DMPLibrary.PatientsSpecificService;
using DMPLibrary.ServicesDMP;
using DMPLibrary.SoapService;
using DMPServer;
using Xunit;

// These tests and the others set the current folder and the pinned authorities, which are shared.
[assembly: CollectionBehavior(DisableTestParallelization = true)]

namespace DMPLibrary.Tests
{
    /// <summary>The run's certificate chain, made once in a temporary folder, its root trusted for the run.</summary>
    public class ChaineDeTest : IDisposable
    {
        /// <summary>
        /// The Guid in "N" format gives each run its own folder, so runs never reuse or delete each
        /// other's certificate files.
        /// </summary>
        public readonly string dossier = Path.Combine(Path.GetTempPath(), "dmp-tests-" + Guid.NewGuid().ToString("N"));
        public readonly X509Certificate2 racine;

        public ChaineDeTest()
        {
            // Writes the chain files into the folder. The name "Dr Test DMP" is the one the
            // authorization keys in the tests below use.
            Certificats.fabriquer(dossier, "Dr Test DMP");
            X509Certificate2Collection autorites = new X509Certificate2Collection();
            ChargementCertificats.autoritesFichier(Path.Combine(dossier, Certificats.FichierAutorites), autorites);
            // The root is picked as the self-signed authority, where Subject equals Issuer; First
            // throws if the authorities file holds none.
            racine = autorites.Cast<X509Certificate2>().First(c => c.Subject == c.Issuer);
            // The root is added to the user's trusted store so chains built during the run can end
            // at it; Dispose takes it out again.
            X509Store magasin = new X509Store(StoreName.Root, StoreLocation.CurrentUser);
            magasin.Open(OpenFlags.ReadWrite);
            magasin.Add(racine);
            magasin.Close();
        }

        public void Dispose()
        {
            X509Store magasin = new X509Store(StoreName.Root, StoreLocation.CurrentUser);
            magasin.Open(OpenFlags.ReadWrite);
            // The store lives on after the process, so the root is removed before the folder that
            // holds its files is deleted.
            magasin.Remove(racine);
            magasin.Close();
            Directory.Delete(dossier, true);
        }
    }

    /// <summary>Each job of the shared-record library against a fresh DMPServer on the loopback.</summary>
    public class JobsDMPTests : IClassFixture<ChaineDeTest>, IDisposable
    {
        const string nir = "2760414750123";
        readonly ChaineDeTest chaine;
        readonly ServeurDMP serveur;

        public JobsDMPTests(ChaineDeTest chaine)
        {
            this.chaine = chaine;
            // Jobs read and write files relative to the current directory, such as patient.xml;
            // this process-wide setting is why parallel runs are disabled.
            Environment.CurrentDirectory = chaine.dossier;
            // xUnit builds a new instance for each test, so each test gets its own server and an
            // empty magasin.
            serveur = new ServeurDMP("https://127.0.0.1:0/si-dmp-server/v2/services", chaine.dossier);
            // DMP_Domain is static, so every service made afterwards in this test talks to this
            // server.
            SoapServiceBase.DMP_Domain = serveur.domaine;
        }

        public void Dispose()
        {
            serveur.Dispose();
        }

        /// <summary>
        /// Fills the identity fields every job sends, then returns the same instance so it can be
        /// prepared and called in one lambda.
        /// </summary>
        static T preparer<T>(T service, string ins) where T : BaseService
        {
            service.lps_oid = "1.2.250.1.999.2";
            service.lps_nom = "Tests";
            service.instanceLogiciel = "1";
            service.oidNIR = "1.2.250.1.213.1.4.8";
            service.patientIns = ins;
            return service;
        }

        /// <summary>A job, given one minute at most.</summary>
        static T borne<T>(Func<T> job)
        {
            // Running on a worker task lets a hung job fail the test after one minute instead of
            // blocking the run. A job that throws first surfaces as an AggregateException from
            // Wait.
            Task<T> tache = Task.Run(job);
            Assert.True(tache.Wait(TimeSpan.FromMinutes(1)), "le job n'a pas répondu");
            return tache.Result;
        }

        Dossier dossierConnu()
        {
            // Stored under nir in dossiers and returned, so tests can both query and compare it.
            Dossier d = new Dossier { ins = nir, oid = "1.2.250.1.213.1.4.8", nomNaissance = "DURAND", nomUsuel = "MARTIN", prenom = "Marie", dateNaissance = "19760414" };
            serveur.magasin.dossiers[nir] = d;
            return d;
        }

        [Fact]
        public void StatutDuDossier_ActifAvecAutorisation_OuInexistant()
        {
            dossierConnu();
            // Setting the doctor's authorization to true is what makes the job report VALIDE.
            serveur.magasin.autorisations[Magasin.cleAutorisation(nir, "Dr Test DMP")] = true;

            CreationPatient.tInfosDMP infos = borne(() => preparer(new CreationPatient(), nir).getInfosPatient(false));
            Assert.Equal("DMPOk", infos.erreur.CodeErreur);
            Assert.Equal(CreationPatient.tStatutDMP.ACTIF, infos.statutDMP);
            Assert.Equal(CreationPatient.tStatutAutorisation.VALIDE, infos.statutAutorisation);
            Assert.True(infos.autorisationMedecinTraitant);
            // L'en-tête et son VIHF signé ne sont écrits dans aucun fichier du dossier courant.
            Assert.False(File.Exists("header.xml"));

            // An INS with no record in dossiers yields NON_EXISTE.
            infos = borne(() => preparer(new CreationPatient(), "1850575123456").getInfosPatient(false));
            Assert.Equal(CreationPatient.tStatutDMP.NON_EXISTE, infos.statutDMP);
        }

        [Fact]
        public void CreationDuDossier_DuPatientDeLoadXML()
        {
            // launchExample, called with an empty INS, takes the patient from this file in the
            // current directory. The test expects nom_Usuel to become the record's birth name.
            File.WriteAllText("patient.xml", "<patient><NIR_Assure>" + nir + "</NIR_Assure><sexePatient>F</sexePatient><nom_Usuel>DURAND</nom_Usuel></patient>");

            borne(() => { preparer(new CreationPatient(), "").launchExample(false); return true; });

            Dossier d = serveur.magasin.dossiers[nir];
            Assert.Equal("DURAND", d.nomNaissance);
            Assert.Equal("F", d.sexe);
        }

        [Fact]
        public void AccesWebDuPatient_CreeVautSucces()
        {
            dossierConnu();

            Assert.True(borne(() => preparer(new CreationPatient(), nir).creerAccesPatient(false, otpChannelTypeEnum.SMS, "0601020304")));
            Assert.Equal("0601020304", serveur.magasin.acces[nir].adresse);
        }

        [Fact]
        public void ListeDesPatients_AvecDocumentsDepuisLaDate()
        {
            dossierConnu();
            // The authorization is false here, yet the patient is still expected in the list: only
            // the document date counts. The document dated yesterday falls after the cutoff three
            // days back, passed as yyyyMMdd.
            serveur.magasin.autorisations[Magasin.cleAutorisation(nir, "Dr Test DMP")] = false;
            serveur.magasin.deposerDocument(nir, "1.2.3.4", "CR", DateTime.Now.AddDays(-1));

            PatientListData[] liste = null;
            Assert.True(borne(() => preparer(new CreationPatient(), "").getListePatientDocDeposeDepuisDateDate(false, DateTime.Now.AddDays(-3).ToString("yyyyMMdd"), ref liste)));
            Assert.Equal(nir, liste.Single().ins);
        }

        [Fact]
        public void RechercheParNom_TrouveOuNon()
        {
            dossierConnu();
            VerifierPatient recherche = preparer(new VerifierPatient(), "");
            // Lowercase "martin" is expected to match the stored "MARTIN", so the search compares
            // usual names without regard to case.
            recherche.nom_Usuel = "martin";
            recherche.prenom_Beneficiaire = "Marie";
            Assert.True(borne(() => recherche.rechercherPatient(false)));

            recherche.nom_Usuel = "DUPONT";
            Assert.False(borne(() => recherche.rechercherPatient(false)));
        }

        [Fact]
        public void CertificationDuNIR_ConnuDonneLeNIRIndividu_InconnuRefuse()
        {
            dossierConnu();
            VerifierPatient certification = preparer(new VerifierPatient(), "");
            // The birth date goes in as dd/MM/yyyy, while the record stores 19760414, which is
            // yyyyMMdd.
            certification.date_Naissance = "14/04/1976";
            certification.rang = "1";
            string insc = "";
            Assert.True(borne(() => certification.verifierPatient(false, ref insc, nir, "")));
            Assert.Equal(nir, insc);

            string autre = "";
            Assert.False(borne(() => certification.verifierPatient(false, ref autre, "1850575123456", "")));
            // On refusal the ref argument is left as it was, an empty string.
            Assert.Equal("", autre);
        }

        [Fact]
        public void AutorisationMedecinTraitant_AccordeePuisRetiree()
        {
            dossierConnu();
            string cle = Magasin.cleAutorisation(nir, "Dr Test DMP");

            Assert.True(borne(() => preparer(new SetAuthorization(), nir).launchExample(false, actionType.AJOUT, true)));
            Assert.True(serveur.magasin.autorisations[cle]);
            Assert.True(borne(() => preparer(new SetAuthorization(), nir).launchExample(false, actionType.SUPPRESSION, true)));
            // SUPPRESSION deletes the key instead of setting it to false.
            Assert.False(serveur.magasin.autorisations.ContainsKey(cle));
        }

        [Fact]
        public void Registre_MetadonneesMisesAJourPuisRelues()
        {
            dossierConnu();
            Document depose = serveur.magasin.deposerDocument(nir, "1.2.3.4", "CR", DateTime.Now);
            UpdateMetadonneesDocument registre = preparer(new UpdateMetadonneesDocument(), nir);
            XNamespace rim = "urn:oasis:names:tc:ebxml-regrep:xsd:rim:3.0";
            // The new entry reuses the deposited document's lid. Its PreviousVersion slot of "1"
            // is expected to make the stored version "2", which is checked at the end.
            SubmitObjectsRequest miseAJour = new SubmitObjectsRequest
            {
                RegistryObjectList = new IdentifiableType[]
                {
                    new ExtrinsicObjectType { id = "urn:uuid:v2", lid = depose.lid, Name = new InternationalStringType { LocalizedString = new[] { new LocalizedStringType { value = "CR corrigé" } } } },
                    new AssociationType1 { id = "a1", associationType = "urn:oasis:names:tc:ebxml-regrep:AssociationType:HasMember", sourceObject = "ss", targetObject = "urn:uuid:v2",
                        Slot = new[] { new SlotType1 { name = "PreviousVersion", ValueList = new[] { "1" } } } }
                }
            };
            // Only the suffix of the status is checked, so any prefix before ":Success" is
            // accepted.
            Assert.EndsWith(":Success", borne(() => registre.mettreAJourMetadonnees(false, miseAJour)).status);

            // The patient identifier is the NIR followed by the assigning authority OID in quoted
            // form, and only Approved entries are asked for.
            AdhocQueryRequest requete = new AdhocQueryRequest
            {
                ResponseOption = new ResponseOptionType { returnType = ResponseOptionTypeReturnType.LeafClass },
                AdhocQuery = new AdhocQueryType
                {
                    id = "urn:uuid:14d4debf-8f97-4251-9a74-a90016b0af0d",
                    Slot = new[] { new SlotType1 { name = "$XDSDocumentEntryPatientId", ValueList = new[] { "'" + nir + "^^^&1.2.250.1.213.1.4.8&ISO'" } },
                        new SlotType1 { name = "$XDSDocumentEntryStatus", ValueList = new[] { "('urn:oasis:names:tc:ebxml-regrep:StatusType:Approved')" } } }
                }
            };
            AdhocQueryResponse reponse = borne(() => registre.rechercherDocuments(false, requete));
            // Each returned XmlElement is re-parsed as an XElement; Single fails unless exactly
            // one ExtrinsicObject comes back across all of them.
            XElement entree = reponse.AllElements.Select(e => XElement.Parse(e.OuterXml)).SelectMany(e => e.Descendants(rim + "ExtrinsicObject")).Single();
            Assert.Equal("CR corrigé", (string)entree.Element(rim + "Name").Element(rim + "LocalizedString").Attribute("value"));
            Assert.Equal("2", (string)entree.Element(rim + "VersionInfo").Attribute("versionName"));
        }

        [Fact]
        public void ServeurAccepte_SeulementSousLesAutoritesEpinglees()
        {
            CreationPatient s = preparer(new CreationPatient(), nir);
            // Loads the pinned authorities into SoapServiceBase's shared state;
            // ValidateServerCertificate below depends on this call happening first.
            s.loadCertificates(false);
            // The server certificate file from the chain folder is opened with an empty password.
            X509Certificate2 serveurDMP = new X509Certificate2(Path.Combine(chaine.dossier, Certificats.FichierServeur), "");
            Assert.True(SoapServiceBase.ValidateServerCertificate(null, serveurDMP, null, System.Net.Security.SslPolicyErrors.None));

            // A certificate under other authorities is refused.
            X509Certificate2 autre = new X509Certificate2(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Data", "certificat.p12"), "");
            // Data/certificat.p12 is read from the test output folder; its chain does not lead to
            // the pinned authorities.
            Assert.False(SoapServiceBase.ValidateServerCertificate(null, autre, null, System.Net.Security.SslPolicyErrors.None));
            // The server's own certificate is refused when it was issued for another host name.
            Assert.False(SoapServiceBase.ValidateServerCertificate(null, serveurDMP, null, System.Net.Security.SslPolicyErrors.RemoteCertificateNameMismatch));
        }
    }
}
