/*
 * Opens a patient's web access and lists patients with new documents over SOAP 1.2.
 * PatientSpecificSoapService owns one PatientSpecificEndPointImplService proxy, passed with the
 * client certificate and the endpoint name to the base class at construction. Each call first
 * stores freshly built headers in the proxy's vihf field, which the SoapHeader attribute sends
 * with the request, then calls the matching proxy method. Responses come back as an output element
 * mapped to PatientAccessResponse or PatientListDataResponse.
 */
using System.Security.Cryptography.X509Certificates;
using System.Web.Services.Protocols;
using System.Xml.Serialization;
using DMPLibrary.SoapService;

namespace DMPLibrary.PatientsSpecificService
{
    /// <summary>Where the patient's one-time password goes.</summary>
    [XmlType(Namespace = "urn:si-dmp-patients")]
    public enum otpChannelTypeEnum { MAIL, SMS }

    /// <summary>
    /// status and context are plain child elements kept as strings.
    /// </summary>
    [XmlType(Namespace = "urn:si-dmp-patients")]
    public class PatientAccessResponse
    {
        public string status;
        public string context;
    }

    [XmlType(Namespace = "urn:si-dmp-patients")]
    public class PatientListDataResponse
    {
        public string status;
        public string context;
        /// <summary>
        /// Repeated patientlistData elements, unwrapped; the array is null when the response has
        /// none.
        /// </summary>
        [XmlElement("patientlistData")]
        public PatientListData[] patientlistData;
    }

    /// <summary>A patient with documents deposited since the date asked.</summary>
    [XmlType(Namespace = "urn:si-dmp-patients")]
    public class PatientListData
    {
        /// <summary>
        /// The patient's INS, family name and first name, as strings.
        /// </summary>
        public string ins;
        public string nom;
        public string prenom;
    }

    /// <summary>
    /// Client for the "patientSpecific" endpoint: patient web access and list of patients with
    /// new documents. Every call rebuilds the security headers first, then invokes the proxy.
    /// </summary>
    public class PatientSpecificSoapService : SoapServiceBase
    {
        /// <summary>
        /// One proxy per client object; its vihf field is overwritten at every call.
        /// </summary>
        private PatientSpecificEndPointImplService service;

        public PatientSpecificSoapService(X509Certificate clientCertificate)
        {
            service = new PatientSpecificEndPointImplService();
            // The endpoint name "patientSpecific" matches the path the proxy puts after
            // DMP_Domain.
            initialiserService(clientCertificate, service, "patientSpecific");
        }

        /// <summary>
        /// canal is the address or number the one-time password goes to, sent as otpChannelValue;
        /// channel picks MAIL or SMS.
        /// </summary>
        public PatientAccessResponse createPatientAccess(otpChannelTypeEnum channel, string canal, X509Certificate2 signatureCertificate, VIHF.VIHF vihf, bool signVIHF, bool useCPS)
        {
            // The action URN here must equal the SOAPAction of the proxy's createPatientAccess
            // method, or the headers name a different operation than the body.
            service.defineVihf(createHeader("urn:si-dmp-patients:PatientSpecificEndPoint:createPatientAccess", vihf, signatureCertificate, signVIHF, useCPS));
            return service.createPatientAccess(channel, canal);
        }

        /// <summary>
        /// dateDebut goes out as given, with no format check; the proxy method it calls is
        /// patientList.
        /// </summary>
        public PatientListDataResponse patientListF(string dateDebut, X509Certificate2 signatureCertificate, VIHF.VIHF vihf, bool signVIHF, bool useCPS)
        {
            service.defineVihf(createHeader("urn:si-dmp-patients:PatientSpecificEndPoint:patientList", vihf, signatureCertificate, signVIHF, useCPS));
            return service.patientList(dateDebut);
        }
    }

    /// <summary>SOAP 1.2 proxy of the "patientSpecific" endpoint.</summary>
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Web.Services.WebServiceBindingAttribute(Name = "PatientSpecificEndPointImplServiceSoapBinding", Namespace = "urn:si-dmp-patients")]
    public class PatientSpecificEndPointImplService : SoapHttpClientProtocol
    {
        /// <summary>
        /// Public and named vihf because the SoapHeader attributes find it by that member name;
        /// with InOut, headers received in the response are written back here.
        /// </summary>
        public SoapUnknownHeader[] vihf;

        public void defineVihf(SoapUnknownHeader[] vihf)
        {
            this.vihf = vihf;
        }

        public PatientSpecificEndPointImplService()
        {
            // The address is fixed at construction from SoapServiceBase.DMP_Domain.
            this.Url = SoapServiceBase.DMP_Domain + "/patientSpecific";
            this.SoapVersion = SoapProtocolVersion.Soap12;
        }

        /// <summary>
        /// Wrapped literal style: otpChannelType and otpChannelValue become child elements of a
        /// createPatientAccess element in urn:si-dmp-patients.
        /// </summary>
        [SoapHeaderAttribute("vihf", Direction = SoapHeaderDirection.InOut)]
        [SoapDocumentMethodAttribute("urn:si-dmp-patients:PatientSpecificEndPoint:createPatientAccess", RequestNamespace = "urn:si-dmp-patients", ResponseNamespace = "urn:si-dmp-patients", Use = System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle = SoapParameterStyle.Wrapped)]
        [return: XmlElementAttribute("output")]
        public PatientAccessResponse createPatientAccess(otpChannelTypeEnum otpChannelType, string otpChannelValue)
        {
            // Invoke finds the method by this name; the array order must match the parameter
            // order.
            object[] results = this.Invoke("createPatientAccess", new object[] { otpChannelType, otpChannelValue });
            return ((PatientAccessResponse)(results[0]));
        }

        [SoapHeaderAttribute("vihf", Direction = SoapHeaderDirection.InOut)]
        [SoapDocumentMethodAttribute("urn:si-dmp-patients:PatientSpecificEndPoint:patientList", RequestNamespace = "urn:si-dmp-patients", ResponseNamespace = "urn:si-dmp-patients", Use = System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle = SoapParameterStyle.Wrapped)]
        [return: XmlElementAttribute("output")]
        public PatientListDataResponse patientList(string dateDebut)
        {
            // The single argument becomes a dateDebut element inside a patientList element.
            object[] results = this.Invoke("patientList", new object[] { dateDebut });
            return ((PatientListDataResponse)(results[0]));
        }
    }
}
