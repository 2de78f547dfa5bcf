/*
 * Sends a SOAP 1.2 envelope that wraps caller-supplied XML to a fixed endpoint, with the client
 * certificate attached, and returns the first node inside the reply's Body as text. ExecuteMethod
 * passes the action name and the first parameter's string form to CallWebService. CallWebService
 * builds the envelope and the request, writes the envelope to the request stream, and reads the
 * reply. HTTP failures that carry a response are rethrown as plain exceptions whose message is the
 * server's raw reply, so callers see the fault XML rather than a WebException.
 */
using System;
using System.IO;
using System.Net;
using System.Security.Cryptography.X509Certificates;
using System.Xml;
using System.Xml.XPath;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Interface;
using Mivorio.PequenasEmpresas.Utils;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Class {
    public class Soap12WebService : IWebService {
        private readonly X509Certificate2 certificado;
        private readonly string wsdl;

        public Soap12WebService(string wsdl, X509Certificate2 certificado) {
            this.certificado = certificado;
            this.wsdl = wsdl;
        }

        private string CallWebService(string action, string body) {
            var result = "";
            try {
                XmlDocument soapEnvelopeXml = CreateSoapEnvelope(body);
                HttpWebRequest webRequest = CreateWebRequest(action);
                Stream stream = webRequest.GetRequestStream();
                soapEnvelopeXml.Save(stream);

                var response = webRequest.GetResponse() as HttpWebResponse;
                result = new StreamReader(response.GetResponseStream()).ReadToEnd();
                // HttpWebRequest reports error statuses as WebException, so this else branch only
                // catches other non-error codes such as 202. In that case the whole reply text
                // becomes the exception message.
                if (response.StatusCode == HttpStatusCode.OK) {
                    result = result.ToXDocument().Root
                                   .XPathSelectElement("Body".ToXPathElement())
                                   .FirstNode
                                   .ToString();
                }
                else {
                    throw new Exception(result);
                }
            }
            catch (WebException webExcp) {
                // A null Response means no reply arrived at all, as with a DNS or connection
                // failure, so only the exception message is kept.
                if (webExcp.Response == null) {
                    throw new Exception(webExcp.Message);
                }

                // The error reply body, usually a SOAP fault, becomes the message of the new
                // exception; the original WebException is not kept as an inner exception.
                Stream stream = webExcp.Response.GetResponseStream();
                var reader = new StreamReader(stream);
                var responsetxt = reader.ReadToEnd();
                throw new Exception(responsetxt);
            }

            return result;
        }

        private HttpWebRequest CreateWebRequest(string action) {
            // The OR keeps any protocols already enabled and adds TLS 1.0, 1.1 and 1.2. This
            // setting applies to the whole process, so it also affects requests made elsewhere
            // afterwards.
            ServicePointManager.SecurityProtocol |= SecurityProtocolType.Tls | SecurityProtocolType.Tls11 | SecurityProtocolType.Tls12;
            var webRequest = (HttpWebRequest) WebRequest.Create(wsdl);
            webRequest.Headers.Add("SOAPAction", action);
            // application/soap+xml is the SOAP 1.2 media type, which matches the soap12 envelope
            // namespace used in CreateSoapEnvelope.
            webRequest.ContentType = "application/soap+xml;charset=\"utf-8\"";
            webRequest.ClientCertificates.Add(certificado);
            webRequest.UserAgent = "Client Cert Sample";
            webRequest.Accept = "text/xml";
            webRequest.Method = "POST";
            return webRequest;
        }

        /// <summary>
        /// The body is inserted as raw text inside soap12:Body, so it must already be serialized
        /// XML that declares any namespaces it uses beyond xsi and xsd.
        /// </summary>
        private XmlDocument CreateSoapEnvelope(string body) {
            return XmlUtils.GetXmlDocument(
                "<soap12:Envelope xmlns:xsi=\"http://www.w3.org/2001/XMLSchema-instance\" xmlns:xsd=\"http://www.w3.org/2001/XMLSchema\" xmlns:soap12=\"http://www.w3.org/2003/05/soap-envelope\">" +
                "<soap12:Body>" + body + "</soap12:Body>" +
                "</soap12:Envelope>");
        }

        /// <summary>
        /// Only parameters[0] is read, and the result is always a string, so T must be string or
        /// object.
        /// </summary>
        public T ExecuteMethod<T>(string methodName, params object[] parameters) {
            object result = CallWebService(methodName, parameters[0].ToString());
            return (T) result;
        }

    }
}
