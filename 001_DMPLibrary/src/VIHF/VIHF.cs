/*
 * Builds a SAML 2.0 assertion from the public fields the caller sets, then signs it when asked.
 * getVIHFXmlElement creates each element in the saml2 namespace through ajouter and adds one
 * Attribute per non-empty field through attribut. One UTC instant serves for issue, validity start
 * and authentication. signer then computes an enveloped XMLDSig signature over the assertion and
 * inserts it. The fields are read only while building, so they must be set before the call, and
 * each call gives a new assertion with a new ID.
 */
using System;
using System.Globalization;
using System.Security.Cryptography;
using System.Security.Cryptography.X509Certificates;
using System.Security.Cryptography.Xml;
using System.Xml;

namespace DMPLibrary.VIHF
{
    /// <summary>
    /// The identification token (VIHF) the shared-record headers carry: a SAML 2.0 assertion naming
    /// the health professional, the structure, the software, the patient and the access mode,
    /// signed (XMLDSig, enveloped) with the signature certificate's key.
    /// </summary>
    public class VIHF
    {
        const string nsSaml = "urn:oasis:names:tc:SAML:2.0:assertion";

        public string identifiantPS;
        public string nomPS;
        public string rolePS;
        public string secteurActivite;
        public string identifiantStructure;
        /// <summary>The patient's INS and the OID of its identifier family.</summary>
        public string insPatient;
        public string oidINS;
        /// <summary>
        /// Sent as Mode_Acces; clearing it drops the attribute.
        /// </summary>
        public string modeAcces = "NORMAL";
        public string lpsNom;
        public string lpsId;
        /// <summary>Validity of the assertion from its issue instant.</summary>
        public TimeSpan duree = TimeSpan.FromHours(1);

        /// <summary>
        /// Builds the assertion. It is signed when sign is set (software certificate) or useCPS is
        /// set (the card's key, reached through the certificate); it then needs a private key.
        /// </summary>
        public XmlElement getVIHFXmlElement(X509Certificate2 signatureCertificate, bool sign, bool useCPS)
        {
            XmlDocument doc = new XmlDocument();
            doc.PreserveWhitespace = true;
            // One instant serves for IssueInstant, NotBefore and AuthnInstant; with the default
            // duree, NotOnOrAfter falls exactly one hour later.
            DateTime maintenant = DateTime.UtcNow;
            XmlElement assertion = doc.CreateElement("saml2", "Assertion", nsSaml);
            doc.AppendChild(assertion);
            // The underscore keeps the ID a valid XML name, since the 32 hex digits may start with
            // a digit; signer refers to the assertion through this attribute.
            assertion.SetAttribute("ID", "_" + Guid.NewGuid().ToString("N"));
            assertion.SetAttribute("IssueInstant", dateSaml(maintenant));
            assertion.SetAttribute("Version", "2.0");

            // Without a certificate, the structure id stands as issuer, still with the X509
            // subject-name format.
            XmlElement issuer = ajouter(assertion, "Issuer", signatureCertificate != null ? signatureCertificate.Subject : identifiantStructure);
            issuer.SetAttribute("Format", "urn:oasis:names:tc:SAML:1.1:nameid-format:X509SubjectName");

            XmlElement sujet = ajouter(assertion, "Subject", null);
            ajouter(sujet, "NameID", identifiantPS).SetAttribute("Format", "urn:oasis:names:tc:SAML:1.1:nameid-format:unspecified");

            XmlElement conditions = ajouter(assertion, "Conditions", null);
            conditions.SetAttribute("NotBefore", dateSaml(maintenant));
            conditions.SetAttribute("NotOnOrAfter", dateSaml(maintenant + duree));

            XmlElement authn = ajouter(assertion, "AuthnStatement", null);
            authn.SetAttribute("AuthnInstant", dateSaml(maintenant));
            ajouter(ajouter(authn, "AuthnContext", null), "AuthnContextClassRef", "urn:oasis:names:tc:SAML:2.0:ac:classes:TLSClient");

            XmlElement attributs = ajouter(assertion, "AttributeStatement", null);
            attribut(attributs, "VIHF_Version", "3.0");
            attribut(attributs, "urn:oasis:names:tc:xspa:1.0:subject:subject-id", nomPS);
            attribut(attributs, "urn:oasis:names:tc:xacml:2.0:subject:role", rolePS);
            attribut(attributs, "Secteur_Activite", secteurActivite);
            attribut(attributs, "Identifiant_Structure", identifiantStructure);
            // insPatient "123" with oidINS "1.2.3" gives "123^^^&1.2.3&ISO"; with no INS, the
            // attribute is left out.
            attribut(attributs, "Ressource_URN", string.IsNullOrEmpty(insPatient) ? null : insPatient + "^^^&" + oidINS + "&ISO");
            attribut(attributs, "Mode_Acces", modeAcces);
            attribut(attributs, "LPS_Nom", lpsNom);
            attribut(attributs, "LPS_ID", lpsId);

            // sign and useCPS take the same path, and in both cases the key comes from
            // signatureCertificate.
            if (sign || useCPS)
                signer(doc, assertion, issuer, signatureCertificate);
            return assertion;
        }

        /// <summary>Enveloped signature of the assertion, placed after its Issuer as SAML requires.</summary>
        static void signer(XmlDocument doc, XmlElement assertion, XmlElement issuer, X509Certificate2 certificat)
        {
            // A missing certificate, or one without a private key, throws before the assertion is
            // changed.
            if (certificat == null || !certificat.HasPrivateKey)
                throw new CryptographicException("Aucune clé privée pour signer le VIHF");
            SignedXml signature = new SignedXml(doc);
            signature.SigningKey = certificat.GetRSAPrivateKey();
            signature.SignedInfo.CanonicalizationMethod = SignedXml.XmlDsigExcC14NTransformUrl;
            signature.SignedInfo.SignatureMethod = SignedXml.XmlDsigRSASHA1Url;
            // SignedXml resolves a "#" reference through an attribute named ID (or Id, id), which
            // is how the reference finds the assertion.
            Reference reference = new Reference("#" + assertion.GetAttribute("ID"));
            // The enveloped transform leaves the Signature element out of the digest, so inserting
            // it after computing keeps the digest valid.
            reference.AddTransform(new XmlDsigEnvelopedSignatureTransform());
            reference.AddTransform(new XmlDsigExcC14NTransform());
            reference.DigestMethod = SignedXml.XmlDsigSHA1Url;
            signature.AddReference(reference);
            KeyInfo cle = new KeyInfo();
            // The certificate travels in KeyInfo so a verifier can check the signature with its
            // public key.
            cle.AddClause(new KeyInfoX509Data(certificat));
            signature.KeyInfo = cle;
            signature.ComputeSignature();
            // GetXml returns an element owned by another document, hence ImportNode before the
            // insertion.
            assertion.InsertAfter(doc.ImportNode(signature.GetXml(), true), issuer);
        }

        static XmlElement ajouter(XmlElement parent, string nom, string texte)
        {
            XmlElement e = parent.OwnerDocument.CreateElement("saml2", nom, nsSaml);
            // A null text leaves the element empty, as for container elements.
            if (texte != null) e.InnerText = texte;
            parent.AppendChild(e);
            return e;
        }

        /// <summary>One attribute with its value; an empty value is left out.</summary>
        static void attribut(XmlElement statement, string nom, string valeur)
        {
            if (string.IsNullOrEmpty(valeur)) return;
            XmlElement a = ajouter(statement, "Attribute", null);
            a.SetAttribute("Name", nom);
            ajouter(a, "AttributeValue", valeur);
        }

        static string dateSaml(DateTime utc)
        {
            // The Z is written as a literal and nothing is converted, so callers must pass UTC, as
            // getVIHFXmlElement does.
            return utc.ToString("yyyy-MM-ddTHH:mm:ss.fffZ", CultureInfo.InvariantCulture);
        }
    }
}
