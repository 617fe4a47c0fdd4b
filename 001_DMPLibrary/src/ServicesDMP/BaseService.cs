using System;
using System.Diagnostics;
using System.Net;
using System.Reflection;
using System.Security.Cryptography.X509Certificates;
using System.Xml;
using DMPLibrary.Authentication;
using DMPLibrary.Properties;
using DMPLibrary.SoapService;

namespace DMPLibrary.ServicesDMP
{
    /// <summary>
    /// What every shared-record job shares: the caller's software, structure and patient fields,
    /// the professional's certificates and the VIHF built from them.
    /// </summary>
    public class BaseService
    {
        /// <summary>TLS client certificate.</summary>
        public X509Certificate authCertificate;
        /// <summary>Certificate whose key signs the VIHF.</summary>
        public X509Certificate2 signatureCertificate;

        /// <summary>The software's OID, its name and its instance.</summary>
        public string lps_oid = "";
        public string lps_nom = "";
        public string instanceLogiciel = "";
        public string oidOrganisation = "";
        public bool debugMode;

        /// <summary>The patient: names, birth date and rank, sex, INS and the OID of its family, insured NIR.</summary>
        public string nom_Usuel = "";
        public string prenom_Beneficiaire = "";
        public string date_Naissance = "";
        public string rang = "";
        public string sexePatient = "";
        public string patientIns = "";
        public string oidNIR = "";
        public string NIR_Assure = "";

        /// <summary>
        /// Loads the professional's certificate (from the card when useCPS, else from the PKCS#12
        /// file of the CheminCertificat setting), pins its two authorities (from
        /// that file, the card's store or the PEM file of the CheminAutorites setting) as the only ones
        /// accepted from the server, and registers that check for TLS.
        /// </summary>
        public void loadCertificates(bool useCPS)
        {
            X509Certificate2Collection autorites = new X509Certificate2Collection();
            X509Certificate2 certificat;
            if (useCPS)
                certificat = ChargementCertificats.certificatCarte(autorites);
            else
                certificat = ChargementCertificats.certificatFichier(Settings.Default.CheminCertificat, Settings.Default.MotDePasseCertificat, autorites);
            ChargementCertificats.autoritesFichier(Settings.Default.CheminAutorites, autorites);
            Program.ts.TraceEvent(TraceEventType.Information, 0, "Certificat chargé : " + certificat.Subject);
            authCertificate = certificat;
            signatureCertificate = certificat;

            SoapServiceBase.certificatACElementaire = ChargementCertificats.emetteur(certificat, autorites);
            SoapServiceBase.certificatACElementaireOrganisation = ChargementCertificats.emetteur(SoapServiceBase.certificatACElementaire, autorites);
            ServicePointManager.ServerCertificateValidationCallback = SoapServiceBase.ValidateServerCertificate;
        }

        /// <summary>The VIHF of the loaded professional (its certificate's name), this software and the patient.</summary>
        public VIHF.VIHF getVIHF()
        {
            VIHF.VIHF vihf = new VIHF.VIHF();
            if (signatureCertificate != null)
            {
                vihf.nomPS = signatureCertificate.GetNameInfo(X509NameType.SimpleName, false);
                vihf.identifiantPS = vihf.nomPS;
            }
            vihf.identifiantStructure = oidOrganisation;
            vihf.insPatient = patientIns;
            vihf.oidINS = oidNIR;
            vihf.lpsNom = lps_nom;
            vihf.lpsId = instanceLogiciel;
            return vihf;
        }

        /// <summary>
        /// Reads the XML file of the CheminPatientXML setting: each child element of its root whose
        /// name is one of the string fields above (NIR_Assure, sexePatient, nom_Usuel …) sets it.
        /// </summary>
        public void Load_XML()
        {
            XmlDocument doc = new XmlDocument();
            doc.Load(Settings.Default.CheminPatientXML);
            foreach (XmlNode noeud in doc.DocumentElement.ChildNodes)
            {
                FieldInfo champ = typeof(BaseService).GetField(noeud.LocalName);
                if (noeud is XmlElement && champ != null && champ.FieldType == typeof(string))
                    champ.SetValue(this, noeud.InnerText.Trim());
            }
        }
    }
}
