using System;
using System.IO;
using System.Net;
using System.Security.Cryptography.X509Certificates;
using System.Text;
using System.Xml.XPath;
using Mivorio.PequenasEmpresas.Utils;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Class
{
    /// <summary>
    /// Cliente SOAP 1.1: envia o XML dado (o primeiro parâmetro) dentro do Body, com o nome do
    /// método como SOAPAction e o certificado do cliente, e devolve o primeiro elemento do Body da
    /// resposta como texto. Uma resposta de erro é lançada com o seu conteúdo.
    /// </summary>
    public class SoapWebService : IWebService
    {
        private readonly X509Certificate2 certificado;
        private readonly string url;

        public SoapWebService(string url, X509Certificate2 certificado)
        {
            this.url = url;
            this.certificado = certificado;
        }

        /// <summary>Conteúdo do soap:Header (vazio: sem Header).</summary>
        protected string Header { get; set; }

        public T ExecuteMethod<T>(string methodName, params object[] parameters)
        {
            object result = CallWebService(methodName, parameters[0].ToString());
            return (T)result;
        }

        private string CallWebService(string action, string body)
        {
            var envelope = "<soap:Envelope xmlns:xsi=\"http://www.w3.org/2001/XMLSchema-instance\" xmlns:xsd=\"http://www.w3.org/2001/XMLSchema\" xmlns:soap=\"http://schemas.xmlsoap.org/soap/envelope/\">" +
                           (string.IsNullOrEmpty(Header) ? "" : "<soap:Header>" + Header + "</soap:Header>") +
                           "<soap:Body>" + body + "</soap:Body></soap:Envelope>";
            var request = (HttpWebRequest)WebRequest.Create(url);
            request.Method = "POST";
            request.ContentType = "text/xml;charset=\"utf-8\"";
            request.Accept = "text/xml";
            request.Headers.Add("SOAPAction", "\"" + action + "\"");
            if (certificado != null)
                request.ClientCertificates.Add(certificado);
            var bytes = Encoding.UTF8.GetBytes(envelope);
            using (var stream = request.GetRequestStream())
                stream.Write(bytes, 0, bytes.Length);
            try
            {
                using (var response = (HttpWebResponse)request.GetResponse())
                using (var reader = new StreamReader(response.GetResponseStream()))
                {
                    var result = reader.ReadToEnd();
                    return result.ToXDocument().Root.XPathSelectElement("Body".ToXPathElement()).FirstNode.ToString();
                }
            }
            catch (WebException webExcp)
            {
                if (webExcp.Response == null)
                    throw new Exception(webExcp.Message);
                using (var reader = new StreamReader(webExcp.Response.GetResponseStream()))
                    throw new Exception(reader.ReadToEnd());
            }
        }
    }
}
