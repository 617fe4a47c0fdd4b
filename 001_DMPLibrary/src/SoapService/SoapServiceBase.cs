/*
 * Configures SOAP clients and builds the security headers they send. initialiserService points a
 * proxy at DMP_Domain plus a sub-path, records that URL, and attaches the client certificate for
 * https addresses. createHeader then fills a WS-Addressing template with that URL, the action and
 * a fresh message id, appends a wsse:Security element holding the VIHF, and turns each header
 * child into a SoapUnknownHeader. initialiserService must therefore run before createHeader. The
 * static CA certificates drive the TLS server check, and soapHeader is static, so every instance
 * shares the last built header document.
 */
using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.Linq;
using System.ServiceModel;
using System.Security.Cryptography.X509Certificates;
using System.ServiceModel.Channels;
using System.Net.Security;
using System.Web.Services.Protocols;
using System.Xml;
using DMPLibrary.VIHF;

namespace DMPLibrary.SoapService
{
    public class SoapServiceBase
    {
        /// <summary>
        /// Both must be set before any TLS handshake is validated. ValidateServerCertificate passes
        /// them in this order, and the chain check requires the issuers to appear in the same
        /// order.
        /// </summary>
        public static X509Certificate2 certificatACElementaire = null;
        public static X509Certificate2 certificatACElementaireOrganisation = null;        

        /// <summary>
        /// Stays empty until initialiserService runs, and createHeader copies it into the To
        /// header.
        /// </summary>
        public string urlService = "";

        /// <summary>
        /// Succeeds only when the built chain is exactly the server certificate followed by the
        /// extra certificates in list order. With two extras it needs 3 elements: element 1 must
        /// have the thumbprint of extra 0, and element 2 that of extra 1.
        /// </summary>
        private static bool VerifyCertificate(byte[] primaryCertificate, IEnumerable<X509Certificate2> additionalCertificates)
        {
            X509Chain chain = new X509Chain();
            foreach (X509Certificate2 certificate in additionalCertificates)
            {
                chain.ChainPolicy.ExtraStore.Add(certificate);
            }
            // Revocation is not checked, and wrong key usage is ignored, so only the chain's shape
            // and its issuers decide the result.
            chain.ChainPolicy.RevocationMode = X509RevocationMode.NoCheck;
            chain.ChainPolicy.VerificationFlags = X509VerificationFlags.IgnoreWrongUsage;
            X509Certificate2 cert = new X509Certificate2(primaryCertificate);

            // Build the chain.
            if (!chain.Build(cert))
                return false;

            // Que 2 certificats d'AC dans la chaine de confiance.
            if (chain.ChainElements.Count != chain.ChainPolicy.ExtraStore.Count + 1)
                return false;

            // The loop starts at 1 because element 0 is the server certificate itself.
            for (int i = 1; i < chain.ChainElements.Count; i++)
            {
                if (chain.ChainElements[i].Certificate.Thumbprint != chain.ChainPolicy.ExtraStore[i - 1].Thumbprint)
                    return false;
            }

            return true;
        }

        /// <summary>
        /// The result depends on the raw server certificate and on its name matching the host;
        /// the chain passed in and other policy errors are not used.
        /// </summary>
        public static bool ValidateServerCertificate(object sender, X509Certificate certificate, X509Chain chain, System.Net.Security.SslPolicyErrors sslPolicyErrors)
        {
            if ((sslPolicyErrors & System.Net.Security.SslPolicyErrors.RemoteCertificateNameMismatch) != 0)
                return false;

            // The order of these two additions is the order the chain elements must match.
            List<X509Certificate2> certs = new List<X509Certificate2>();
            certs.Add(SoapServiceBase.certificatACElementaire);
            certs.Add(SoapServiceBase.certificatACElementaireOrganisation);            

            return VerifyCertificate(certificate.GetRawCertData(), certs);
        }

        public static string DMP_Domain_Debug_FISImed = "https://dev.lps2.dmp.gouv.fr/019/si-dmp-server/v2/services";
        public static string DMP_Domain_Debug = "https://dev.lps2.dmp.gouv.fr/023/si-dmp-server/v2/services";
        public static string DMP_Domain_Release = "https://lps2.dmp.gouv.fr/si-dmp-server/v2/services";

        /// <summary>
        /// Chooses the environment. It is read once by initialiserService and by the GDP_Service
        /// constructor, so changing it later does not move a proxy that already exists.
        /// </summary>
        public static string DMP_Domain = DMP_Domain_Release;

        public void initialiserService(X509Certificate clientCertificate, SoapHttpClientProtocol service, string urlSubPath)
        {            
            // With the sub-path "patients", this gives DMP_Domain followed by "/patients".
            service.Url = DMP_Domain + "/" + urlSubPath;
            urlService = service.Url;

            // Si une clé est fournie et l'adresse c'est en https.
            if (clientCertificate != null && service.Url.StartsWith("https"))            
                service.ClientCertificates.Add(clientCertificate);            
        }

        /// <summary>
        /// Reassigned by each createHeader or createHeaderSimple call, and holds the most recent
        /// header document.
        /// </summary>
        public static XmlDocument soapHeader;

        public static string soapHeaderBase()
        {
            // The fixed MessageID is overwritten, and To and Action are filled in by createHeader.
            // The template has no whitespace between elements, so every child of Header is an
            // element.
            return "<Header><MessageID xmlns=\"http://www.w3.org/2005/08/addressing\">urn:uuid:5917f307-f374-4fae-b57d-f0e3303b0c0e</MessageID><To xmlns=\"http://www.w3.org/2005/08/addressing\" /><ReplyTo xmlns=\"http://www.w3.org/2005/08/addressing\"><Address>http://www.w3.org/2005/08/addressing/anonymous</Address></ReplyTo><FaultTo xmlns=\"http://www.w3.org/2005/08/addressing\"><Address>http://www.w3.org/2005/08/addressing/anonymous</Address></FaultTo><Action xmlns=\"http://www.w3.org/2005/08/addressing\"></Action></Header>";
        }

        public static string soapHeaderBaseSimple()
        {            
            return "<Header></Header>";
        }

        // Créé les headers pour un accès initial "classique"
        public SoapUnknownHeader[] createHeader(string action, VIHF.VIHF vihf, X509Certificate2 signatureCertificate, bool SignVIHF, bool useCPS)
        {

            // Construction du header WS-A et du wsse:Security
            Program.ts.TraceEvent(TraceEventType.Information, 0, "Création des headers");
            soapHeader = new System.Xml.XmlDocument();
            soapHeader.LoadXml(soapHeaderBase());
            soapHeader.GetElementsByTagName("To").Item(0).InnerText = urlService;
            soapHeader.GetElementsByTagName("Action").Item(0).InnerText = action;
            // Only this action and RegistryStoredQuery get mustUnderstand="true", as an attribute
            // with no namespace. RegistryStoredQuery also gets it on ReplyTo.
            if (action == "urn:si-dmp-patients:PatientSpecificEndPoint:createPatientAccess")
            {
                XmlAttribute mU = soapHeader.CreateAttribute("mustUnderstand");
                mU.Value = "true";
                soapHeader.GetElementsByTagName("Action").Item(0).Attributes.Append(mU);    
            }

            if (action == "urn:ihe:iti:2007:RegistryStoredQuery")
            {
                XmlAttribute mU = soapHeader.CreateAttribute("mustUnderstand");
                mU.Value = "true";
                soapHeader.GetElementsByTagName("Action").Item(0).Attributes.Append(mU);

                XmlAttribute mU2 = soapHeader.CreateAttribute("mustUnderstand");
                mU2.Value = "true";
                soapHeader.GetElementsByTagName("ReplyTo").Item(0).Attributes.Append(mU2);
            }
            // A new Guid is generated per call, so every message carries a distinct id.
            soapHeader.GetElementsByTagName("MessageID").Item(0).InnerText = Guid.NewGuid().ToString();
             

            Program.ts.TraceEvent(TraceEventType.Information, 0, "Création du wsse::Security");
            // Creation du wsse:Security
            XmlNode securityNode = soapHeader.CreateElement("wsse", "Security", "http://docs.oasis-open.org/wss/2004/01/oasis-200401-wss-wssecurity-secext-1.0.xsd");

            try
            {
                // Ajout du VIHF
                Program.ts.TraceEvent(TraceEventType.Information, 0, "Insertion du VIHF dans le wsse::Security");
                // A VIHF failure is only traced, and the headers are still built with an empty
                // Security element.
                securityNode.AppendChild(soapHeader.ImportNode(vihf.getVIHFXmlElement(signatureCertificate, SignVIHF, useCPS), true));
            }
            catch (Exception e)
            {
                Program.ts.TraceEvent(TraceEventType.Information, 0, "Impossible de mettre le VIHF dans le wsse::Security" + "\n" + e.Message + "\n" + e.StackTrace);
            }

            // FirstChild is the Header root because the template has no XML declaration. Security
            // is therefore appended as the last header, after Action.
            soapHeader.FirstChild.AppendChild(securityNode);

            XmlNodeList headList = soapHeader.DocumentElement.ChildNodes;

            // Envoi de ces headers à la creation du proxy
            SoapUnknownHeader[] headers = new SoapUnknownHeader[headList.Count];

            int j = 0;
            // Each child becomes one header. createHeader yields six, in this order: MessageID,
            // To, ReplyTo, FaultTo, Action and Security.
            foreach (XmlNode o in headList)
            {
                headers[j] = new SoapUnknownHeader();
                headers[j].Element = (XmlElement)o;
                j++;
            }

            return headers;
        }

        /// <summary>
        /// Uses an empty Header template, so the result is a single Security header. It has no
        /// addressing headers and does not depend on urlService.
        /// </summary>
        public static SoapUnknownHeader[] createHeaderSimple(VIHF.VIHF vihf, X509Certificate2 signatureCertificate, bool SignVIHF, bool useCPS)
        {
            // Construction du header WS-A et du wsse:Security
            Program.ts.TraceEvent(TraceEventType.Information, 0, "Création des headers");
            soapHeader = new System.Xml.XmlDocument();
            soapHeader.LoadXml(soapHeaderBaseSimple());
            
            Program.ts.TraceEvent(TraceEventType.Information, 0, "Création du wsse::Security");
            // Creation du wsse:Security
            XmlNode securityNode = soapHeader.CreateElement("wsse", "Security", "http://docs.oasis-open.org/wss/2004/01/oasis-200401-wss-wssecurity-secext-1.0.xsd");
            
            try
            {
                // Ajout du VIHF
                Program.ts.TraceEvent(TraceEventType.Information, 0, "Insertion du VIHF dans le wsse::Security");
                securityNode.AppendChild(soapHeader.ImportNode(vihf.getVIHFXmlElement(signatureCertificate, SignVIHF, useCPS), true));
            }
            catch (Exception e)
            {
                Program.ts.TraceEvent(TraceEventType.Information, 0, "Impossible de mettre le VIHF dans le wsse::Security" + "\n" + e.Message + "\n" + e.StackTrace);
            }            

            soapHeader.FirstChild.AppendChild(securityNode);
            
            XmlNodeList headList = soapHeader.DocumentElement.ChildNodes;

            // Envoi de ces headers à la creation du proxy
            SoapUnknownHeader[] headers = new SoapUnknownHeader[headList.Count];

            int j = 0;
            foreach (XmlNode o in headList)
            {
                headers[j] = new SoapUnknownHeader();
                headers[j].Element = (XmlElement)o;
                j++;
            }

            return headers;
        }
    }
}
