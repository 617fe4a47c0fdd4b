/*
 * Certifies a patient identity by NIR. The constructor creates the generated proxy and registers
 * it through initialiserService under "patientCertif". findNIR builds the header array for the
 * identityCertification action, stores it on the proxy with defineVihf, then passes nir,
 * dateNaissance, rang and nirIndividu to identityCertification unchanged and returns its response
 * as is.
 */
using System.Security.Cryptography.X509Certificates;
using System.Web.Services.Protocols;
using DMPLibrary.PatientCertifService;

namespace DMPLibrary.SoapService
{
    /// <summary>
    /// Client for the "patientCertif" endpoint: certifies a NIR. Every call rebuilds the security
    /// headers first, then invokes the generated proxy.
    /// </summary>
    internal class PatientCertifSoapService : SoapServiceBase
    {
        private PatientCertificationEndPointImplService service;

        public PatientCertifSoapService(X509Certificate clientCertificate)
        {
            service = new PatientCertificationEndPointImplService();
            initialiserService(clientCertificate, service, "patientCertif");
        }

        public PatientCertificationResponse findNIR(string nir, string dateNaissance, int rang, string nirIndividu, X509Certificate2 signatureCertificate, VIHF.VIHF vihf, bool signVIHF, bool useCPS)
        {
            SoapUnknownHeader[] headers = createHeader("urn:si-dmp-patients:PatientCertificationEndPoint:identityCertification", vihf, signatureCertificate, signVIHF, useCPS);
            service.defineVihf(headers);
            return service.identityCertification(nir, dateNaissance, rang, nirIndividu);
        }
    }
}
