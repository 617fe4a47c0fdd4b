/*
 * Checks the HL7 v3 messages that CreationPatient builds and reads, and the signed assertion it
 * produces. Request objects are serialized with XmlSerializer and then queried with XPath, using
 * the prefix h bound to the HL7 v3 namespace. A stored reply is deserialized back into
 * PRPA_IN201308UV02. The certificate tests point the process-wide current directory at Data before
 * loading a PKCS#12 file. They then check the loaded certificates, the static authority
 * certificates on SoapServiceBase, and that the signature verifies and fails after a change.
 */
using System;
using System.IO;
using System.Security.Cryptography;
using System.Security.Cryptography.X509Certificates;
using System.Security.Cryptography.Xml;
using System.Xml;
using System.Xml.Serialization;
using DMPLibrary.ServicesDMP;
using DMPLibrary.SoapService;
using Xunit;

namespace DMPLibrary.Tests
{
    public class HL7MessagesTests
    {
        /// <summary>
        /// Serializes to text and reparses it, so XPath runs on the XML the serializer actually
        /// writes, with the namespaces it declares.
        /// </summary>
        static XmlDocument serialiser<T>(T message)
        {
            StringWriter texte = new StringWriter();
            new XmlSerializer(typeof(T)).Serialize(texte, message);
            XmlDocument doc = new XmlDocument();
            doc.LoadXml(texte.ToString());
            return doc;
        }

        /// <summary>
        /// XPath 1.0 has no default namespace, so names without a prefix would match nothing in HL7
        /// elements; every query uses h instead.
        /// </summary>
        static XmlNamespaceManager ns(XmlDocument doc)
        {
            XmlNamespaceManager m = new XmlNamespaceManager(doc.NameTable);
            m.AddNamespace("h", "urn:hl7-org:v3");
            return m;
        }

        /// <summary>
        /// The messages copy these fields. The message id root is lps_oid plus ".3", so
        /// 1.2.250.1.999 gives 1.2.250.1.999.3. lps_nom becomes the sender's software name, and
        /// oidNIR with patientIns forms the patient identifier.
        /// </summary>
        static CreationPatient service()
        {
            CreationPatient s = new CreationPatient();
            s.lps_oid = "1.2.250.1.999";
            s.lps_nom = "Talmera";
            s.oidNIR = "1.2.250.1.213.1.4.8";
            s.patientIns = "2760414750123";
            s.debugMode = true;
            return s;
        }

        [Fact]
        public void RequeteStatutDossier_Serialisee()
        {
            // With debugMode set, the status query is expected to carry processingCode D and
            // reason code TEST_EXST.
            XmlDocument doc = serialiser(service().getInfoDMP_Hl7V3Message("F", "MARTIN"));
            XmlNamespaceManager m = ns(doc);

            XmlElement racine = doc.DocumentElement;
            Assert.Equal("PRPA_IN201307UV02", racine.LocalName);
            Assert.Equal("urn:hl7-org:v3", racine.NamespaceURI);
            Assert.Equal("XML_1.0", racine.GetAttribute("ITSVersion"));
            Assert.Equal("1.2.250.1.999.3", racine.SelectSingleNode("h:id/@root", m).Value);
            Assert.Equal("D", racine.SelectSingleNode("h:processingCode/@code", m).Value);
            Assert.Equal("SND", racine.SelectSingleNode("h:sender/@typeCode", m).Value);
            Assert.Equal("Talmera", racine.SelectSingleNode("h:sender/h:device/h:softwareName", m).InnerText);
            XmlNode cap = racine.SelectSingleNode("h:controlActProcess", m);
            Assert.Equal("TEST_EXST", cap.SelectSingleNode("h:reasonCode/@code", m).Value);
            XmlElement valeur = (XmlElement)cap.SelectSingleNode("h:queryByParameter/h:parameterList/h:patientIdentifier/h:value", m);
            // The identifier uses oidNIR as its root and patientIns as its extension.
            Assert.Equal("1.2.250.1.213.1.4.8", valeur.GetAttribute("root"));
            Assert.Equal("2760414750123", valeur.GetAttribute("extension"));
        }

        [Fact]
        public void RequeteCreationDossier_Serialisee()
        {
            XmlDocument doc = serialiser(service().createPatientHl7V3Message("2760414750123", "F", "MARTIN"));
            XmlNamespaceManager m = ns(doc);

            // The path pins the full nesting of the registration request, so a change in any
            // wrapper class makes the test fail.
            XmlNode patient = doc.SelectSingleNode("/h:PRPA_IN201311UV02/h:controlActProcess/h:subject/h:registrationRequest/h:subject1/h:patient", m);
            Assert.Equal("2760414750123", patient.SelectSingleNode("h:id/@extension", m).Value);
            Assert.Equal("MARTIN", patient.SelectSingleNode("h:patientPerson/h:name/h:family[@qualifier='BR']", m).InnerText);
            // Telecom use and city are not passed as arguments, so createPatientHl7V3Message must
            // supply them itself.
            Assert.Equal("HP", patient.SelectSingleNode("h:patientPerson/h:telecom/@use", m).Value);
            Assert.Equal("Paris", patient.SelectSingleNode("h:patientPerson/h:addr/h:city", m).InnerText);
            // A false consent value is still written (valueSpecified), typed as BL.
            XmlElement opposition = (XmlElement)patient.SelectSingleNode("h:subjectOf1[2]/h:administrativeObservation/h:value", m);
            Assert.Equal("false", opposition.GetAttribute("value"));
            // xsi:type has to be read with the schema-instance namespace URI; a local name alone
            // would not match the prefixed attribute.
            Assert.Equal("BL", opposition.GetAttribute("type", "http://www.w3.org/2001/XMLSchema-instance"));
        }

        [Fact]
        public void ReponseStatutDossier_Relue()
        {
            PRPA_IN201308UV02 reponse;
            using (FileStream flux = File.OpenRead(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Data", "reponse-308.xml")))
                reponse = (PRPA_IN201308UV02)new XmlSerializer(typeof(PRPA_IN201308UV02)).Deserialize(flux);

            // AA is the acknowledgement type the reply is expected to carry.
            Assert.Equal(AcknowledgementType.AA, reponse.acknowledgement[0].typeCode);
            Assert.Equal("OK", reponse.controlActProcess.queryAck.queryResponseCode.code);
            PRPA_MT201303UV02Patient patient = reponse.controlActProcess.subject[0].registrationEvent.subject1.patient;
            Assert.Equal("active", patient.statusCode.code);
            Assert.Equal("2760414750123", patient.id[0].extension);
            // attentionLine values are declared with a base type; Assert.IsType checks the exact
            // runtime type, CV or BL, and casts to it.
            Assert.Equal("VALIDE", Assert.IsType<CV>(reponse.attentionLine[0].value).code);
            Assert.True(Assert.IsType<BL>(reponse.attentionLine[1].value).value);
        }

        /// <summary>The test PKCS#12 file (Data/certificat.p12, no password): "Dr Test", issued by an intermediate authority under a root.</summary>
        static CreationPatient serviceAvecCertificat()
        {
            CreationPatient s = service();
            // The certificate file is expected in the current directory, so it is set to Data
            // before loadCertificates(false) runs. The change is process-wide and remains after
            // the method returns.
            Environment.CurrentDirectory = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Data");
            s.loadCertificates(false);
            return s;
        }

        [Fact]
        public void CertificatsDuFichier_ChargesEtAutoritesEpinglees()
        {
            CreationPatient s = serviceAvecCertificat();

            Assert.Equal("CN=Dr Test", s.authCertificate.Subject);
            Assert.True(s.signatureCertificate.HasPrivateKey);
            // The intermediate and root authorities are held in static fields on SoapServiceBase,
            // shared by every instance.
            Assert.Equal("CN=AC Elementaire Test", SoapServiceBase.certificatACElementaire.Subject);
            Assert.Equal("CN=AC Racine Test", SoapServiceBase.certificatACElementaireOrganisation.Subject);
        }

        [Fact]
        public void VIHF_SigneEtVerifiable()
        {
            CreationPatient s = serviceAvecCertificat();
            X509Certificate2 certificat = s.signatureCertificate;

            XmlElement assertion = s.getVIHF().getVIHFXmlElement(certificat, true, false);

            XmlDocument doc = new XmlDocument();
            // Whitespace must be kept exactly as signed, because canonicalization feeds it into
            // the digest and any reformatting would make verification fail.
            doc.PreserveWhitespace = true;
            // A deep import makes the assertion the document root, so the signature's references
            // resolve inside this document.
            doc.AppendChild(doc.ImportNode(assertion, true));
            XmlNamespaceManager m = new XmlNamespaceManager(doc.NameTable);
            m.AddNamespace("s", "urn:oasis:names:tc:SAML:2.0:assertion");
            m.AddNamespace("ds", SignedXml.XmlDsigNamespaceUrl);
            Assert.Equal("Dr Test", doc.SelectSingleNode("/s:Assertion/s:Subject/s:NameID", m).InnerText);
            // The resource value is built as patientIns^^^&oidNIR&ISO from the fields set in
            // service().
            Assert.Equal("2760414750123^^^&1.2.250.1.213.1.4.8&ISO", doc.SelectSingleNode("//s:Attribute[@Name='Ressource_URN']/s:AttributeValue", m).InnerText);
            // The signature follows the Issuer and verifies against the certificate.
            Assert.Equal("Signature", doc.DocumentElement.ChildNodes[1].LocalName);
            SignedXml verification = new SignedXml(doc);
            verification.LoadXml((XmlElement)doc.SelectSingleNode("//ds:Signature", m));
            // Passing true verifies only the signature against the certificate's key and skips
            // chain validation, so test certificates that chain to no trusted root still pass.
            Assert.True(verification.CheckSignature(certificat, true));

            // Any change after signing breaks it.
            doc.SelectSingleNode("/s:Assertion/s:Subject/s:NameID", m).InnerText = "Autre";
            // The same SignedXml object recomputes the reference digests over the changed
            // document, so the check now fails.
            Assert.False(verification.CheckSignature(certificat, true));
        }
    }
}
