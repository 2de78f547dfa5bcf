// Stand-in of the vendor's licence server (the SOAP service WebservicesController that
// 004_calviFen's proxy calls). A licence check stays in force: this stand-in answers every
// operation with a SOAP fault that refuses it, naming the operation and the values it was sent.
using System.Collections.Generic;
using System.Linq;
using System.Security;
using System.Xml.Linq;
using LocalApi;

namespace LantenoLicencaServer
{
    public class LantenoLicencaServer : LocalApiServer
    {
        static readonly XNamespace Soap = "http://schemas.xmlsoap.org/soap/envelope/";

        /// <summary>Operations received, in order, with their argument values.</summary>
        public List<KeyValuePair<string, string[]>> Chamadas { get; } = new List<KeyValuePair<string, string[]>>();

        protected override LocalResponse Handle(LocalRequest request)
        {
            var operacao = XDocument.Parse(request.Body).Descendants(Soap + "Body").Elements().First();
            var valores = operacao.Elements().Select(e => e.Value).ToArray();
            lock (Chamadas) Chamadas.Add(new KeyValuePair<string, string[]>(operacao.Name.LocalName, valores));

            var motivo = SecurityElement.Escape("Licença recusada: " + operacao.Name.LocalName + "(" + string.Join(", ", valores) + ")");
            var fault = "<?xml version=\"1.0\" encoding=\"utf-8\"?>" +
                "<soap:Envelope xmlns:soap=\"http://schemas.xmlsoap.org/soap/envelope/\"><soap:Body><soap:Fault>" +
                "<faultcode>soap:Client</faultcode><faultstring>" + motivo + "</faultstring>" +
                "</soap:Fault></soap:Body></soap:Envelope>";
            return LocalResponse.Text(500, fault, "text/xml; charset=utf-8");
        }
    }
}
