using System;
using System.IO;
using System.Net;
using System.Security.Cryptography.X509Certificates;
using System.Text;
using System.Xml.Linq;
using System.Xml.XPath;
using Mivorio.PequenasEmpresas.Utils;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Class
{
    /// <summary>
    /// Cliente SOAP 1.1: envia o XML dado (o primeiro parâmetro) dentro do Body, com o nome do
    /// método como SOAPAction e o certificado do cliente, e devolve o primeiro elemento do Body da
    /// resposta como texto, sem indentação e com o resultado em texto de volta a marcação (como
    /// SoapWebServiceBlumenau). O envelope declara os prefixos que os corpos dos provedores usam.
    /// Uma resposta de erro é lançada com o seu conteúdo.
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

        public virtual T ExecuteMethod<T>(string methodName, params object[] parameters)
        {
            object result = CallWebService(methodName, parameters[0].ToString()).ToString(SaveOptions.DisableFormatting).Replace("&lt;", "<").Replace("&gt;", ">");
            return (T)result;
        }

        /// <summary>A operação (em http://tempuri.org/) com o cabeçalho e os dados da mensagem em texto.</summary>
        protected static string Mensagem(string metodo, object cabecalho, object dados)
        {
            XNamespace ns = "http://tempuri.org/";
            return new XElement(ns + metodo, new XElement(ns + "nfseCabecMsg", cabecalho), new XElement(ns + "nfseDadosMsg", dados)).ToString(SaveOptions.DisableFormatting);
        }

        /// <summary>O primeiro elemento do Body da resposta.</summary>
        protected XElement CallWebService(string action, string body)
        {
            var envelope = "<soap:Envelope xmlns:xsi=\"http://www.w3.org/2001/XMLSchema-instance\" xmlns:xsd=\"http://www.w3.org/2001/XMLSchema\" xmlns:soap=\"http://schemas.xmlsoap.org/soap/envelope/\"" +
                           " xmlns:SOAP-ENV=\"http://schemas.xmlsoap.org/soap/envelope/\" xmlns:ws=\"http://ws.issweb.fiorilli.com.br/\" xmlns:nfse=\"http://nfse.abrasf.org.br\" xmlns:tem=\"http://tempuri.org/\">" +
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
                    return (XElement)result.ToXDocument().Root.XPathSelectElement("Body".ToXPathElement()).FirstNode;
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
