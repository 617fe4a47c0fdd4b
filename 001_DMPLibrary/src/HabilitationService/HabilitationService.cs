/*
 * Grants or revokes the professional's authorisation on a patient record over SOAP 1.2.
 * HabilitationSoapService owns one HabilitationEndPointImplService proxy and hands it, with the
 * client certificate and the endpoint name, to the base class at construction. Before each call it
 * stores freshly built headers in the proxy's vihf field; the proxy's SoapHeader attribute sends
 * that field with the request, so headers must be set before invoking. The proxy wraps the three
 * arguments into a setAuthorization element and reads back an output element as
 * WebServiceResponse.
 */
using System.Security.Cryptography.X509Certificates;
using System.Web.Services.Protocols;
using System.Xml.Serialization;
using DMPLibrary.SoapService;

namespace DMPLibrary.HabilitationService
{
    /// <summary>Grant (AJOUT) or revoke (SUPPRESSION) an authorisation.</summary>
    [XmlType(Namespace = "urn:si-dmp-habilitation")]
    public enum actionType { AJOUT, SUPPRESSION }

    /// <summary>
    /// Only one role can be sent: MEDECIN_TRAITANT.
    /// </summary>
    [XmlType(Namespace = "urn:si-dmp-habilitation")]
    public enum roleType { MEDECIN_TRAITANT }

    /// <summary>
    /// Both fields are plain child elements kept as strings; the caller reads status to tell
    /// success.
    /// </summary>
    [XmlType(Namespace = "urn:si-dmp-habilitation")]
    public class WebServiceResponse
    {
        public string status;
        public string context;
    }

    /// <summary>
    /// Client for the "habilitation" endpoint: the professional's authorisation on the patient's
    /// record. Every call rebuilds the security headers first, then invokes the proxy.
    /// </summary>
    public class HabilitationSoapService : SoapServiceBase
    {
        /// <summary>
        /// One proxy per client object; its vihf field is overwritten at every call.
        /// </summary>
        private HabilitationEndPointImplService service;

        public HabilitationSoapService(X509Certificate clientCertificate)
        {
            service = new HabilitationEndPointImplService();
            // The endpoint name "habilitation" matches the path the proxy puts after DMP_Domain.
            initialiserService(clientCertificate, service, "habilitation");
        }

        public WebServiceResponse setAuthorization(actionType action, roleType role, bool medecinTraitant, X509Certificate2 signatureCertificate, VIHF.VIHF vihf, bool signVIHF, bool useCPS)
        {
            // The action URN given to createHeader is the same as the SOAPAction of the proxy
            // method below; signVIHF and useCPS are passed through unchanged.
            service.defineVihf(createHeader("urn:si-dmp-habilitation:HabilitationEndPoint:setAuthorization", vihf, signatureCertificate, signVIHF, useCPS));
            return service.setAuthorization(action, role, medecinTraitant);
        }
    }

    /// <summary>SOAP 1.2 proxy of the "habilitation" endpoint.</summary>
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Web.Services.WebServiceBindingAttribute(Name = "HabilitationEndPointImplServiceSoapBinding", Namespace = "urn:si-dmp-habilitation")]
    public class HabilitationEndPointImplService : SoapHttpClientProtocol
    {
        /// <summary>
        /// Public and named vihf because the SoapHeader attribute finds it by that member name;
        /// with InOut, headers received in the response are written back here.
        /// </summary>
        public SoapUnknownHeader[] vihf;

        public void defineVihf(SoapUnknownHeader[] vihf)
        {
            this.vihf = vihf;
        }

        public HabilitationEndPointImplService()
        {
            // The address is fixed at construction from SoapServiceBase.DMP_Domain, so it must be
            // set before the proxy is created.
            this.Url = SoapServiceBase.DMP_Domain + "/habilitation";
            this.SoapVersion = SoapProtocolVersion.Soap12;
        }

        /// <summary>
        /// Wrapped literal style: the arguments become child elements action, role and
        /// medecinTraitant of a setAuthorization element in urn:si-dmp-habilitation.
        /// </summary>
        [SoapHeaderAttribute("vihf", Direction = SoapHeaderDirection.InOut)]
        [SoapDocumentMethodAttribute("urn:si-dmp-habilitation:HabilitationEndPoint:setAuthorization", RequestNamespace = "urn:si-dmp-habilitation", ResponseNamespace = "urn:si-dmp-habilitation", Use = System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle = SoapParameterStyle.Wrapped)]
        [return: XmlElementAttribute("output")]
        public WebServiceResponse setAuthorization(actionType action, roleType role, bool medecinTraitant)
        {
            // Invoke finds the method by this name; the array order must match the parameter
            // order.
            object[] results = this.Invoke("setAuthorization", new object[] { action, role, medecinTraitant });
            return ((WebServiceResponse)(results[0]));
        }
    }
}
