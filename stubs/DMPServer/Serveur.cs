// Stand-in for the shared-record (DMP) web services: HTTPS with client certificates (SslStream
// over a TcpListener on 127.0.0.1), SOAP 1.2 messages whose wsse:Security carries the signed VIHF,
// dispatched by endpoint to ServicesDMP.
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Net;
using System.Net.Security;
using System.Net.Sockets;
using System.Security.Authentication;
using System.Security.Cryptography.X509Certificates;
using System.Security.Cryptography.Xml;
using System.Text;
using System.Threading;
using System.Xml;
using System.Xml.Linq;

namespace DMPServer
{
    /// <summary>What a request carries besides its body: the professional and the VIHF's attributes.</summary>
    public class Appelant
    {
        public string professionnel;
        public Dictionary<string, string> attributs = new Dictionary<string, string>();

        /// <summary>The patient's INS, from the VIHF's Ressource_URN (INS^^^&amp;oid&amp;ISO).</summary>
        public string ins
        {
            get
            {
                string urn;
                return attributs.TryGetValue("Ressource_URN", out urn) ? urn.Split('^')[0] : null;
            }
        }
    }

    /// <summary>A refusal sent back as a SOAP fault.</summary>
    public class Refus : Exception
    {
        public Refus(string message) : base(message) { }
    }

    public class ServeurDMP : IDisposable
    {
        public static readonly XNamespace soap12 = "http://www.w3.org/2003/05/soap-envelope";
        static readonly XNamespace saml = "urn:oasis:names:tc:SAML:2.0:assertion";

        public readonly Magasin magasin = new Magasin();
        readonly ServicesDMP services;
        readonly TcpListener ecoute;
        readonly X509Certificate2 certificatServeur;
        readonly Org.BouncyCastle.X509.X509Certificate autorite;
        readonly string chemin;
        /// <summary>The services' base address, with the port really listened on.</summary>
        public readonly string domaine;

        /// <summary>
        /// Listens on the port of the domain given (0: any free one); the certificates are made in the
        /// folder on first start.
        /// </summary>
        public ServeurDMP(string domaineDMP, string dossierCertificats)
        {
            Uri adresse = new Uri(domaineDMP);
            Certificats.fabriquer(dossierCertificats, "Dr Test DMP");
            certificatServeur = new X509Certificate2(Path.Combine(dossierCertificats, Certificats.FichierServeur), "", X509KeyStorageFlags.Exportable);
            autorite = Certificats.lirePem(Path.Combine(dossierCertificats, Certificats.FichierAutorites)).Last();
            services = new ServicesDMP(magasin);
            chemin = adresse.AbsolutePath.TrimEnd('/');
            ecoute = new TcpListener(IPAddress.Loopback, adresse.Port);
            ecoute.Start();
            domaine = "https://127.0.0.1:" + ((IPEndPoint)ecoute.LocalEndpoint).Port + chemin;
            new Thread(accepter) { IsBackground = true }.Start();
        }

        public void Dispose()
        {
            ecoute.Stop();
        }

        void accepter()
        {
            while (true)
            {
                TcpClient client;
                try { client = ecoute.AcceptTcpClient(); }
                catch (Exception) { return; }
                ThreadPool.QueueUserWorkItem(o => connexion(client));
            }
        }

        void connexion(TcpClient client)
        {
            X509Certificate2 certificatClient = null;
            try
            {
                using (client)
                using (SslStream flux = new SslStream(client.GetStream(), false, (s, c, ch, e) => c != null))
                {
                    flux.AuthenticateAsServer(certificatServeur, true, SslProtocols.Tls12, false);
                    certificatClient = new X509Certificate2(flux.RemoteCertificate);
                    if (!emisParAutorite(certificatClient))
                        throw new AuthenticationException("Certificat client non émis par l'AC du service : " + certificatClient.Subject);
                    while (requete(flux)) { }
                }
            }
            catch (Exception e) when (!(e is ThreadAbortException))
            {
                Console.Error.WriteLine("DMPServer : connexion fermée : " + e.Message);
            }
        }

        bool emisParAutorite(X509Certificate2 certificat)
        {
            try
            {
                new Org.BouncyCastle.X509.X509CertificateParser().ReadCertificate(certificat.RawData).Verify(autorite.GetPublicKey());
                return true;
            }
            catch (Exception) { return false; }
        }

        /// <summary>Reads one HTTP request from the stream and answers it; false at the end of the connection.</summary>
        bool requete(Stream flux)
        {
            string entete = lireEntete(flux);
            if (entete == null) return false;
            string[] lignes = entete.Split(new[] { "\r\n" }, StringSplitOptions.None);
            string[] premiere = lignes[0].Split(' ');
            int longueur = 0;
            foreach (string ligne in lignes.Skip(1))
            {
                int p = ligne.IndexOf(':');
                if (p < 0) continue;
                string nom = ligne.Substring(0, p).Trim().ToLowerInvariant(), valeur = ligne.Substring(p + 1).Trim();
                if (nom == "content-length") longueur = int.Parse(valeur);
                if (nom == "expect" && valeur.ToLowerInvariant() == "100-continue")
                    ecrire(flux, Encoding.ASCII.GetBytes("HTTP/1.1 100 Continue\r\n\r\n"));
            }
            byte[] corps = new byte[longueur];
            // The body is read only by its Content-Length; a chunked body, which an HTTP/1.1
            // server must accept, is not read here.
            for (int lu = 0; lu < longueur;)
            {
                int n = flux.Read(corps, lu, longueur - lu);
                if (n <= 0) return false;
                lu += n;
            }

            int code = 200;
            XElement reponse;
            try
            {
                reponse = enveloppe(traiter(premiere[0], premiere[1], corps));
            }
            catch (Exception e)
            {
                // Both Sender and Receiver faults go back with status 500 here, whereas the SOAP
                // 1.2 HTTP binding answers a Sender fault with 400.
                code = 500;
                reponse = faute(e is Refus ? "soap:Sender" : "soap:Receiver", e.Message);
            }
            byte[] octets = Encoding.UTF8.GetBytes(reponse.ToString(SaveOptions.DisableFormatting));
            ecrire(flux, Encoding.ASCII.GetBytes("HTTP/1.1 " + code + (code == 200 ? " OK" : " Internal Server Error")
                + "\r\nContent-Type: application/soap+xml; charset=utf-8\r\nContent-Length: " + octets.Length + "\r\n\r\n"));
            ecrire(flux, octets);
            return true;
        }

        static string lireEntete(Stream flux)
        {
            List<byte> octets = new List<byte>();
            while (octets.Count < 4 || octets[octets.Count - 4] != '\r' || octets[octets.Count - 3] != '\n'
                || octets[octets.Count - 2] != '\r' || octets[octets.Count - 1] != '\n')
            {
                int b = flux.ReadByte();
                if (b < 0) return null;
                octets.Add((byte)b);
            }
            return Encoding.ASCII.GetString(octets.ToArray(), 0, octets.Count - 4);
        }

        static void ecrire(Stream flux, byte[] octets)
        {
            flux.Write(octets, 0, octets.Length);
            flux.Flush();
        }

        /// <summary>Checks the VIHF, then hands the body's first element to the endpoint's service.</summary>
        XElement traiter(string methode, string url, byte[] corps)
        {
            if (methode != "POST" || !url.StartsWith(chemin + "/"))
                throw new Refus("Service inconnu : " + methode + " " + url);
            string service = url.Substring(chemin.Length + 1);

            XmlDocument document = new XmlDocument();
            document.PreserveWhitespace = true;
            document.Load(new MemoryStream(corps));
            Appelant appelant = lireVIHF(document);
            XElement message = XDocument.Load(new MemoryStream(corps)).Root.Element(soap12 + "Body").Elements().First();
            Console.WriteLine("DMPServer : " + service + " " + message.Name.LocalName + " de " + appelant.professionnel);
            lock (magasin)
                return services.traiter(service, message, appelant);
        }

        /// <summary>The VIHF must be there, signed by a certificate of the service's authority.</summary>
        Appelant lireVIHF(XmlDocument document)
        {
            XmlElement assertion = document.GetElementsByTagName("Assertion", saml.NamespaceName).OfType<XmlElement>().FirstOrDefault();
            if (assertion == null)
                throw new Refus("VIHF absent");
            XmlDocument vihf = new XmlDocument();
            vihf.PreserveWhitespace = true;
            vihf.AppendChild(vihf.ImportNode(assertion, true));
            SignedXml signature = new SignedXml(vihf);
            XmlElement elementSignature = vihf.GetElementsByTagName("Signature", SignedXml.XmlDsigNamespaceUrl).OfType<XmlElement>().FirstOrDefault();
            if (elementSignature == null)
                throw new Refus("VIHF non signé");
            signature.LoadXml(elementSignature);
            X509Certificate2 signataire = signature.KeyInfo.OfType<KeyInfoX509Data>().SelectMany(d => d.Certificates.Cast<X509Certificate2>()).FirstOrDefault();
            if (signataire == null || !signature.CheckSignature(signataire, true) || !emisParAutorite(signataire))
                throw new Refus("Signature du VIHF invalide");

            Appelant appelant = new Appelant();
            XElement racine = XElement.Parse(vihf.OuterXml);
            appelant.professionnel = (string)racine.Descendants(saml + "NameID").FirstOrDefault();
            foreach (XElement attribut in racine.Descendants(saml + "Attribute"))
                appelant.attributs[(string)attribut.Attribute("Name")] = (string)attribut.Element(saml + "AttributeValue");
            return appelant;
        }

        static XElement enveloppe(XElement corps)
        {
            return new XElement(soap12 + "Envelope", new XAttribute(XNamespace.Xmlns + "soap", soap12),
                new XElement(soap12 + "Body", corps));
        }

        static XElement faute(string code, string raison)
        {
            return enveloppe(new XElement(soap12 + "Fault",
                new XElement(soap12 + "Code", new XElement(soap12 + "Value", code)),
                new XElement(soap12 + "Reason", new XElement(soap12 + "Text", new XAttribute(XNamespace.Xml + "lang", "fr"), raison))));
        }
    }
}
