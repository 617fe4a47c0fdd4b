/*
 * Runs the two XDS.b registry calls: updating a document set's metadata and a stored query. Each
 * job reloads the certificates, which also resets the process-wide server certificate check, then
 * builds a new DocumentRegistrySoapService with the TLS certificate. It sets the security headers
 * with the operation's action URN and the VIHF from getVIHF, then sends the request through the
 * proxy. The VIHF is signed by this software only when the certificate comes from a file, not from
 * the card.
 */
using System.Security.Cryptography.X509Certificates;
using DMPLibrary.DocumentRegistry_Service2;
using DMPLibrary.SoapService;

namespace DMPLibrary.ServicesDMP
{
    /// <summary>
    /// The document registry jobs (XDS.b): update a document set's metadata and query the
    /// registry, with the loaded professional's certificates and VIHF.
    /// </summary>
    public class XDSDocumentBaseService : BaseService
    {
        public RegistryResponseType mettreAJourMetadonnees(bool useCPS, SubmitObjectsRequest requete)
        {
            // Must come first: it sets authCertificate and signatureCertificate, which the next
            // steps read.
            loadCertificates(useCPS);
            DocumentRegistrySoapService client = new DocumentRegistrySoapService(authCertificate);
            // !useCPS as signVIHF: with a file certificate the software signs the VIHF itself;
            // with the card it does not.
            client.definirHeaders("urn:ihe:iti:2010:UpdateDocumentSet", getVIHF(), signatureCertificate, !useCPS, useCPS);
            return client.service.DocumentRegistry_UpdateDocumentSet(requete);
        }

        public AdhocQueryResponse rechercherDocuments(bool useCPS, AdhocQueryRequest requete)
        {
            loadCertificates(useCPS);
            DocumentRegistrySoapService client = new DocumentRegistrySoapService(authCertificate);
            client.definirHeaders("urn:ihe:iti:2007:RegistryStoredQuery", getVIHF(), signatureCertificate, !useCPS, useCPS);
            return client.service.DocumentRegistry_RegistryStoredQuery(requete);
        }
    }

    /// <summary>Client for the "registry" endpoint.</summary>
    internal class DocumentRegistrySoapService : SoapServiceBase
    {
        /// <summary>
        /// Created by the field initializer, so the proxy exists before initialiserService receives
        /// it in the constructor.
        /// </summary>
        public DocumentRegistry_Service service = new DocumentRegistry_Service();

        public DocumentRegistrySoapService(X509Certificate clientCertificate)
        {
            initialiserService(clientCertificate, service, "registry");
        }

        /// <summary>
        /// Builds the headers for the given action URN and stores them in the proxy, to be sent
        /// with its next call.
        /// </summary>
        public void definirHeaders(string action, VIHF.VIHF vihf, X509Certificate2 signatureCertificate, bool signVIHF, bool useCPS)
        {
            service.defineVihf(createHeader(action, vihf, signatureCertificate, signVIHF, useCPS));
        }
    }
}
