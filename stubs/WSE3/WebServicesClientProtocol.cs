// Stand-in for WSE 3.0's Microsoft.Web.Services3.WebServicesClientProtocol (WSE 3.0 is not served):
// a SOAP client protocol with the members the code calls. MTOM is not used by any caller, so a
// message is always sent as plain SOAP; RequireMtom only keeps the setting.
namespace Microsoft.Web.Services3
{
    public class WebServicesClientProtocol : System.Web.Services.Protocols.SoapHttpClientProtocol
    {
        /// <summary>Whether the messages must be MTOM-encoded (kept, not applied).</summary>
        public bool RequireMtom { get; set; }
    }
}
