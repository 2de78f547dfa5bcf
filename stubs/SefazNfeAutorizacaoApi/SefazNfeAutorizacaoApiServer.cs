// Stand-in for the SEFAZ NF-e authorization web service (SVRS layout: /ws/NfeAutorizacao/NFeAutorizacao.asmx,
// SOAP 1.1 and 1.2, document/literal, header nfeCabecMsg with cUF and versaoDados, body nfeDadosMsg).
// GET ...?wsdl answers the WSDL of the service (named NFeAutorizacao, operation nfeAutorizacaoLote), whose
// address is this server. nfeAutorizacaoLote receives a lot (enviNFe) and processes its NF-e at once, whatever
// indSinc says: it checks the header (cUF and versaoDados, equal to the lot's version), the access key (the Id
// of infNFe is "NFe" + cUF, AAMM of dhEmi, CNPJ/CPF of the emitter in 14 digits, mod, serie, nNF, tpEmis, cNF
// and cDV, the modulo-11 check digit), the enveloped signature over infNFe (with the certificate it carries)
// and that the key was not authorized before. It answers retEnviNFe 104 (lot processed) with the protNFe of
// the authorization (key, protocol numbered in order, digest of the signature), or retEnviNFe with the
// rejection itself (242, 502, 297, 204) as the lot's cStat and xMotivo.
using System;
using System.Collections.Concurrent;
using System.Linq;
using System.Security.Cryptography.Xml;
using System.Threading;
using System.Xml;
using System.Xml.Linq;
using LocalApi;
using static LocalApi.SefazSvrs;

namespace SefazNfeAutorizacaoApi
{
    public class SefazNfeAutorizacaoApiServer : LocalApiServer
    {
        private static readonly XNamespace Nfe = "http://www.portalfiscal.inf.br/nfe";
        private static readonly XNamespace Tns = "http://www.portalfiscal.inf.br/nfe/wsdl/NfeAutorizacao";
        private const string VerAplic = "SefazNfeAutorizacaoApi";
        private readonly ConcurrentDictionary<string, string> protocolos = new ConcurrentDictionary<string, string>();
        private long ultimoProtocolo;

        /// <summary>The lots (enviNFe) received, in order.</summary>
        public ConcurrentQueue<string> Recebidos { get; } = new ConcurrentQueue<string>();

        protected override LocalResponse Handle(LocalRequest request)
        {
            if (!request.Path.EndsWith("/NfeAutorizacao/NFeAutorizacao.asmx", StringComparison.OrdinalIgnoreCase))
                return LocalResponse.Text(404, "serviço desconhecido: " + request.Path, "text/plain");
            if (request.Method == "GET")
                return LocalResponse.Text(200, Wsdl("nfe", Tns.NamespaceName, "NFeAutorizacao", "nfeAutorizacaoLote", BaseUrl.TrimEnd('/') + request.Path), "text/xml; charset=utf-8");

            var envelope = XDocument.Parse(request.Body);
            var soap = envelope.Root.Name.Namespace;
            var cabecalho = envelope.Descendants(Tns + "nfeCabecMsg").FirstOrDefault();
            var envio = envelope.Descendants(Tns + "nfeDadosMsg").First().Elements().First();
            Recebidos.Enqueue(envio.ToString(SaveOptions.DisableFormatting));

            return Soap(soap, Tns + "nfeAutorizacaoLoteResult", Autorizar(cabecalho, envio));
        }

        private XElement Autorizar(XElement cabecalho, XElement envio)
        {
            var inf = envio.Element(Nfe + "NFe").Element(Nfe + "infNFe");
            var ide = inf.Element(Nfe + "ide");
            var emit = inf.Element(Nfe + "emit");
            string Ide(string nome) => ide.Element(Nfe + nome)?.Value ?? "";
            var tpAmb = Ide("tpAmb");
            var cUF = Ide("cUF");
            var dhEmi = Ide("dhEmi");
            var chave = Ide("cUF") + (dhEmi.Length >= 7 ? dhEmi.Substring(2, 2) + dhEmi.Substring(5, 2) : "")
                + (emit.Element(Nfe + "CNPJ") ?? emit.Element(Nfe + "CPF")).Value.PadLeft(14, '0')
                + Ide("mod") + Ide("serie") + Ide("nNF") + Ide("tpEmis") + Ide("cNF") + Ide("cDV");

            // The signature is checked on the lot as received (the namespaces its root declares are in
            // scope of infNFe, as they were when it was signed).
            var lote = new XmlDocument { PreserveWhitespace = true };
            lote.LoadXml(envio.ToString(SaveOptions.DisableFormatting));

            if (string.IsNullOrEmpty(cabecalho?.Element(Tns + "cUF")?.Value) || cabecalho.Element(Tns + "versaoDados")?.Value != (string)envio.Attribute("versao"))
                return Retorno(tpAmb, cUF, "242", "Rejeição: Cabeçalho da mensagem (nfeCabecMsg) inexistente ou inválido");
            if ((string)inf.Attribute("Id") != "NFe" + chave || !ChaveValida(chave))
                return Retorno(tpAmb, cUF, "502", "Rejeição: Erro na Chave de Acesso - Campo Id não corresponde à concatenação dos campos correspondentes");
            if (!Assinado(lote, "#NFe" + chave))
                return Retorno(tpAmb, cUF, "297", "Rejeição: Assinatura difere do calculado");

            var novo = "1" + cUF + DateTime.Now.ToString("yy") + Interlocked.Increment(ref ultimoProtocolo).ToString("0000000000");
            var protocolo = protocolos.GetOrAdd(chave, novo);
            if (protocolo != novo)
                return Retorno(tpAmb, cUF, "204", "Rejeição: Duplicidade de NF-e [nProt:" + protocolo + "]");

            var retorno = Retorno(tpAmb, cUF, "104", "Lote processado");
            retorno.Add(new XElement(Nfe + "protNFe", new XAttribute("versao", (string)envio.Attribute("versao")),
                new XElement(Nfe + "infProt",
                    new XElement(Nfe + "tpAmb", tpAmb),
                    new XElement(Nfe + "verAplic", VerAplic),
                    new XElement(Nfe + "chNFe", chave),
                    new XElement(Nfe + "dhRecbto", DateTime.Now.ToString("yyyy-MM-ddTHH:mm:sszzz")),
                    new XElement(Nfe + "nProt", protocolo),
                    new XElement(Nfe + "digVal", lote.GetElementsByTagName("DigestValue", SignedXml.XmlDsigNamespaceUrl)[0].InnerText),
                    new XElement(Nfe + "cStat", "100"),
                    new XElement(Nfe + "xMotivo", "Autorizado o uso da NF-e"))));
            return retorno;
        }

        private static XElement Retorno(string tpAmb, string cUF, string cStat, string xMotivo) =>
            new XElement(Nfe + "retEnviNFe", new XAttribute("versao", "6.00"),
                new XElement(Nfe + "tpAmb", tpAmb),
                new XElement(Nfe + "verAplic", VerAplic),
                new XElement(Nfe + "cStat", cStat),
                new XElement(Nfe + "xMotivo", xMotivo),
                new XElement(Nfe + "cUF", cUF),
                new XElement(Nfe + "dhRecbto", DateTime.Now.ToString("yyyy-MM-ddTHH:mm:sszzz")));
    }
}
