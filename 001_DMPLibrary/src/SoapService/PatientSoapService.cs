using System.Security.Cryptography.X509Certificates;
using System.ServiceModel;
using System.ServiceModel.Channels;
using System.ServiceModel.Description;
using System.IO;
using DMPLibrary.VIHF;
using System.Web.Services.Protocols;
using System.Xml;

namespace DMPLibrary.SoapService
{
    /// <summary>
    /// Client for the "patients" endpoint. Every call rebuilds the security headers first, then
    /// invokes the generated proxy.
    /// </summary>
    internal class PatientSoapService : SoapServiceBase
    {
        private GDP_Service service;

        public PatientSoapService(X509Certificate clientCertificate)
        {
            service = new GDP_Service();
            initialiserService(clientCertificate, service, "patients");
        }

        public PRPA_IN201311UV02_ResponseType addPatient(PRPA_IN201311UV02 hl7creationMessage, VIHF.VIHF vihf, X509Certificate2 signatureCertificate, bool signVIHF, bool useCPS)
        {
            // The action must match the SOAP action of the operation invoked below, because it
            // also becomes the WS-Addressing Action header.
            SoapUnknownHeader[] headers = createHeader("urn:hl7-org:v3:PRPA_IN201311UV02", vihf, signatureCertificate, signVIHF, useCPS);
            // This must come before the call, because the proxy sends its vihf field as the SOAP
            // headers of the operation.
            service.defineVihf(headers);

            return service.PatientAdd_PRPA_IN201311UV02(hl7creationMessage);
        }

        public PRPA_IN201308UV02 getInfosDMP(PRPA_IN201307UV02 hl7Message, VIHF.VIHF vihf, X509Certificate2 signatureCertificate, bool signVIHF, bool useCPS)
        {
          
            SoapUnknownHeader[] headers = createHeader("urn:hl7-org:v3:PRPA_IN201307UV02", vihf, signatureCertificate, signVIHF, useCPS);
            service.defineVihf(headers);

#if DEBUG
            System.Xml.Serialization.XmlSerializer serializer = new System.Xml.Serialization.XmlSerializer(typeof(PRPA_IN201307UV02));
            // The path is relative, so the file lands in the current directory and is overwritten
            // on each call.
            using (StreamWriter sw = new StreamWriter("requestGetInfos.xml"))
            {
                serializer.Serialize(sw, hl7Message);                
            }
#endif

            return service.PatientGetDemographics_PRPA_IN201307UV02(hl7Message);
        }
    }
}
