/*
 * Sends a patient search by name and returns the reply. The constructor builds the SOAP 1.2 proxy
 * and hands it to initialiserService with "patients". recherchePatient builds the header array
 * with createHeader, stores it through defineVihf, then calls PatientFind_PRPA_IN201305UV02, which
 * sends the request as the bare body. The headers stay in the proxy's vihf field between calls, so
 * each call stores its own before invoking.
 */
using System.Security.Cryptography.X509Certificates;
using System.Web.Services.Protocols;
using System.Xml.Serialization;

namespace DMPLibrary.SoapService
{
    /// <summary>
    /// Client for the patient search (PRPA_IN201305UV02 → PRPA_IN201306UV02) of the "patients"
    /// endpoint. Every call rebuilds the security headers first, then invokes the proxy.
    /// </summary>
    internal class RecherchePatientService : SoapServiceBase
    {
        private RecherchePatient_Service service;

        public RecherchePatientService(X509Certificate clientCertificate)
        {
            service = new RecherchePatient_Service();
            initialiserService(clientCertificate, service, "patients");
        }

        public PRPA_IN201306UV02 recherchePatient(PRPA_IN201305UV02 message, X509Certificate2 signatureCertificate, VIHF.VIHF vihf, bool signVIHF, bool useCPS)
        {
            // The action passed here is the same string as the SoapDocumentMethod action on
            // PatientFind_PRPA_IN201305UV02.
            SoapUnknownHeader[] headers = createHeader("urn:hl7-org:v3:PRPA_IN201305UV02", vihf, signatureCertificate, signVIHF, useCPS);
            service.defineVihf(headers);
            return service.PatientFind_PRPA_IN201305UV02(message);
        }
    }

    /// <summary>SOAP 1.2 proxy of the patient search.</summary>
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Web.Services.WebServiceBindingAttribute(Name = "GDP_Binding_Soap12", Namespace = "asip:ci-sis:gdp:2010")]
    public class RecherchePatient_Service : SoapHttpClientProtocol
    {
        /// <summary>
        /// Bound by name in SoapHeaderAttribute("vihf"): each element is sent as a SOAP header on
        /// the call, and because the direction is InOut the reply's headers are written back here.
        /// </summary>
        public SoapUnknownHeader[] vihf;

        public void defineVihf(SoapUnknownHeader[] vihf)
        {
            this.vihf = vihf;
        }

        public RecherchePatient_Service()
        {
            this.Url = SoapServiceBase.DMP_Domain + "/patients";
            this.SoapVersion = SoapProtocolVersion.Soap12;
        }

        [SoapHeaderAttribute("vihf", Direction = SoapHeaderDirection.InOut)]
        [SoapDocumentMethodAttribute("urn:hl7-org:v3:PRPA_IN201305UV02", Use = System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle = SoapParameterStyle.Bare)]
        [return: XmlElementAttribute("PRPA_IN201306UV02", Namespace = "urn:hl7-org:v3")]
        public PRPA_IN201306UV02 PatientFind_PRPA_IN201305UV02([XmlElementAttribute(Namespace = "urn:hl7-org:v3")] PRPA_IN201305UV02 PRPA_IN201305UV02)
        {
            // Invoke returns the deserialized results; index 0 is the PRPA_IN201306UV02 body
            // element named by the return attribute.
            object[] results = this.Invoke("PatientFind_PRPA_IN201305UV02", new object[] { PRPA_IN201305UV02 });
            return ((PRPA_IN201306UV02)(results[0]));
        }
    }
}
