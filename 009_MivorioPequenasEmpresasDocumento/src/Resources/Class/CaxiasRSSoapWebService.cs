/*
 * Builds a SOAP 1.1 envelope by string concatenation, POSTs it to the address held in wsdl, and
 * returns the first node inside the reply's Body as XML text. ExecuteMethod uses methodName as the
 * SOAPAction header and the first parameter's string form as the raw body content, so callers must
 * pass XML that is already serialized.
 */
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Interface;
using Mivorio.PequenasEmpresas.Utils;
using System.IO;
using System.Net;
using System.Security.Cryptography.X509Certificates;
using System.Xml.XPath;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Class {
    public class CaxiasRSSoapWebService : IWebService {
        private readonly X509Certificate2 certificado;
        private readonly string wsdl;

        public CaxiasRSSoapWebService(string wsdl, X509Certificate2 certificado) {
            this.certificado = certificado;
            this.wsdl = wsdl;
        }

        public string CallWebService(string action, string body) {
            string result = "";
            // The body is inserted unescaped between the envelope tags, so it must be well-formed
            // XML for the server to parse the envelope.
            result = "<soapenv:Envelope xmlns:soapenv=\"http://schemas.xmlsoap.org/soap/envelope/\">";
            result += "<soapenv:Header/>";
            result += "<soapenv:Body>";
            result += body;
            result += "</soapenv:Body>";
            result += "</soapenv:Envelope>";

            HttpWebRequest request = (HttpWebRequest) WebRequest.Create(wsdl);

            request.Headers.Add("SOAPAction", action);
            request.ContentType = "text/xml; charset=\"utf-8\"";
            request.Accept = "text/xml";
            request.Method = "POST";

            WebResponse responseServices;
            // Disposing the writer flushes and closes the request stream, which has to happen
            // before GetResponse sends the request.
            using (Stream requestStream = request.GetRequestStream()) {
                using (StreamWriter writer = new StreamWriter(requestStream)) {
                    writer.Write(result);
                }
            }

            // HTTP error statuses surface here as WebException, and nothing in this method catches
            // it.
            responseServices = request.GetResponse();

            Stream streamAnswer = responseServices.GetResponseStream();

            // Parses the reply, selects the Body element with the path built by ToXPathElement,
            // and returns its first child's markup. A reply without a matching Body makes
            // XPathSelectElement return null, and the chain throws NullReferenceException.
            return new StreamReader(streamAnswer).ReadToEnd().ToXDocument().Root.XPathSelectElement("Body".ToXPathElement()).FirstNode.ToString();
        }

        /// <summary>
        /// Only parameters[0] is read, so an empty array throws IndexOutOfRangeException. The
        /// result is always a string, so the cast works only when T is string or object.
        /// </summary>
        public T ExecuteMethod<T>(string methodName, params object[] parameters) {
            object result = CallWebService(methodName, parameters[0].ToString());
            return (T) result;
        }
    }
}
