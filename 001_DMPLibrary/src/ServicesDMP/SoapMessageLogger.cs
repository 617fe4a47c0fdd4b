using System;
using System.Linq;
using System.Web.Services.Protocols;
using System.Xml;
using System.IO;

namespace DMPLibrary.ServicesDMP
{
    /// <summary>
    /// SOAP extension that writes each outgoing request and incoming response envelope to XML files
    /// in the current working directory, overwriting them on every call.
    /// </summary>
    public class SoapMessageLogger : SoapExtension
    {
        //The original message received by the extension
        private Stream _originalStream;

        //The modified message passed on to ASMX web service
        private Stream _workingStream;

        //Overriden from base class. Not supported for attribute based configuration
        public override object GetInitializer(LogicalMethodInfo methodInfo, SoapExtensionAttribute attribute)
        {
            // Attribute based configuration is not supported; the extension has to be registered
            // by type in configuration.
            throw new Exception("The method or operation is not implemented.");
        }

        //Overriden from base class. No initializer is needed, so null is returned
        public override object GetInitializer(Type serviceType)
        {
            return null;
        }

        //Overriden from base class. Satisfy the base class implementation
        public override void Initialize(object initializer)
        {
        }

        // Reads the content of a stream into a byte array
        private byte[] getBytesFromStream(Stream ms)
        {
            // Reads from the current position up to Length bytes; if the stream ends early, the
            // remaining bytes stay zero.
            byte[] bytesIn = new byte[ms.Length];
            long length = ms.Length;
            int read = 0;


            while (length > 0)
            {
                // The cast to int limits a single read to streams under 2 GB.
                int n = ms.Read(bytesIn, read, (int)length);
                if (n == 0)
                    break;
                read += n;
                length -= n;
            }
            length = bytesIn.Length;
            return bytesIn;
        }

        // Called by ASMX to give the SOAP extension a chance to chain it's own stream in to the response stream
        public override Stream ChainStream(Stream stream)
        {
            // The real network stream is kept so it can be copied to or from the in-memory stream
            // at the right stage.
            _originalStream = stream;
            _workingStream = new MemoryStream();
            return _workingStream;
        }

        //Copies contents of a source stream to a destination stream
        void Copy(Stream from, Stream to)
        {
            // The reader and writer are not disposed, because disposing them would also close the
            // wrapped streams that the SOAP pipeline still uses.
            TextReader reader = new StreamReader(from);
            TextWriter writer = new StreamWriter(to);
            writer.Write(reader.ReadToEnd());
            writer.Flush();
        }

        //Perform processing on the SOAP message. In this case we just log the message to a file
        //we really can't/shouldn't alter the SOAP envelope namespace
        public override void ProcessMessage(SoapMessage message)
        {
            // For a response, the network data is first copied into the working stream, and the
            // deserializer then reads from that stream, so the position must be rewound to 0 after
            // logging.
            if (message.Stage == SoapMessageStage.BeforeDeserialize)
            {
                // copy the XML response from the _originalStream
                // to the _workingStream and save it
                Copy(_originalStream, _workingStream);
                _workingStream.Position = 0;
                string responseSoapMessage = new StreamReader(_workingStream).ReadToEnd();
                XmlDocument xd = new XmlDocument();
                // LoadXml throws if the envelope is not well-formed XML, and the exception reaches
                // the caller of the web method.
                xd.LoadXml(responseSoapMessage);
                xd.Save("responseSoapMessage.xml");
                _workingStream.Position = 0;
            }
            // For a request, the serializer has just written into the working stream; it must be
            // copied to the network stream, otherwise nothing is sent.
            if (message.Stage == SoapMessageStage.AfterSerialize)
            {
                _workingStream.Position = 0;
                string requestSoapMessage = new StreamReader(_workingStream).ReadToEnd();
                XmlDocument xd = new XmlDocument();
                xd.LoadXml(requestSoapMessage);
                xd.Save("requestSoapMessage.xml");
                _workingStream.Position = 0;

                //copy from the working stream to the original stream
                Copy(_workingStream, _originalStream);
            }
        }

    }
}
