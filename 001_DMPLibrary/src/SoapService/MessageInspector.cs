/*
 * Acts as a WCF client endpoint behavior that registers itself as a message inspector, so the same
 * object sees every request and reply on the endpoint. Before each send, it can swap all outgoing
 * headers for the ones in header, then keeps the request text and saves it as XML under the
 * startup directory. After each reply, it keeps the reply text and writes it to a second file
 * there.
 */
using System.Text;
using System.IO;
using System.Web;
using System.Xml.Serialization;
using DMPLibrary.VIHF;
using System.CodeDom.Compiler;
using System.Security.Cryptography.X509Certificates;
using System.Xml;
using System.Web.Services.Protocols;
using System.Web.Services;
using System.ServiceModel;
using System.ServiceModel.Dispatcher;
using System.ServiceModel.Description;
using System.ServiceModel.Channels;
using System.Security;


namespace DMPLibrary.SoapService
{
    public class MessageInspector : IEndpointBehavior, IClientMessageInspector
    {
        #region IEndpointBehavior Members        

        public void AddBindingParameters(ServiceEndpoint endpoint, System.ServiceModel.Channels.BindingParameterCollection bindingParameters)
        {
        }

        public void ApplyClientBehavior(ServiceEndpoint endpoint, System.ServiceModel.Dispatcher.ClientRuntime clientRuntime)
        {
            // Registering this instance means its header array and the captured texts are shared
            // by every call made through the endpoint.
            clientRuntime.MessageInspectors.Add(this);            
        }

        public void ApplyDispatchBehavior(ServiceEndpoint endpoint, System.ServiceModel.Dispatcher.EndpointDispatcher endpointDispatcher)
        {
        }

        public void Validate(ServiceEndpoint endpoint)
        {
        }

        #endregion

        #region IClientMessageInspector Members
        /// <summary>
        /// When non-null, this array replaces every header of each outgoing request, in array
        /// order. When null, the headers WCF built are left as they are.
        /// </summary>
        public MessageHeader[] header = null;

        public string RequestMessage { get; set; }        
        public string ResponseMessage { get; set; }

        public void AfterReceiveReply(ref Message reply, object correlationState)
        {
            ResponseMessage = reply.ToString();

            // The file name is fixed, so each reply overwrites the previous one.
            StreamWriter sw = new StreamWriter(System.Windows.Forms.Application.StartupPath + "/MessageSOAPRecu.xml");
            sw.Write(reply.ToString());
            sw.Flush();
            sw.Close();
        }

        public object BeforeSendRequest(ref Message request, IClientChannel channel)
        {
            RequestMessage = request.ToString();
            if (header != null)
            {
                // Clearing also removes the headers WCF generated itself, so the array must carry
                // every header the service needs.
                request.Headers.Clear();
                for (int i = 0; i < header.Length; i++)
                {
                    request.Headers.Add(header[i]);
                }
            }

            StringBuilder sb = new StringBuilder();
            StringWriter sw = new StringWriter(sb);
            XmlTextWriter writer = new XmlTextWriter(sw);
            for (int i = 0; i < request.Headers.Count; i++)
            {
                request.Headers.WriteHeader(i, writer);
            }

            // The text is captured again here so that RequestMessage reflects the replaced headers
            // rather than the capture taken before them.
            RequestMessage = request.ToString();

            // Parse throws if the message text is not well-formed XML, and the request is then not
            // sent.
            System.Xml.Linq.XDocument xdoc = System.Xml.Linq.XDocument.Parse(RequestMessage);
            xdoc.Save(System.Windows.Forms.Application.StartupPath + "/MessageSOAPEnvoye.xml");


            // The returned value comes back as correlationState in AfterReceiveReply, which does
            // not read it.
            if (header != null)
            {
                return request.Headers;
            }
            else
            {
                return null;
            }
        }
        #endregion        
    }
 
}
