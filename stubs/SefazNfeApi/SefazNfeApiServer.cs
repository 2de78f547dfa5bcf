// Stand-in for a city NFS-e SOAP service of the Pronin/Dueto layout (ABRASF 1.0 with the
// http://tempuri.org/INFSEGeracao and INFSEConsultas actions): RecepcionarLoteRps receives a signed
// lot in <xmlEnvio> (CDATA) and answers a protocol; ConsultarLoteRps answers the NFS-e of a
// protocol. The signatures of the lot and of each RPS are checked; a lot with a signature that
// does not verify is refused with a message. Numbers and protocols come from what was received.
using System;
using System.Collections.Concurrent;
using System.Linq;
using System.Security.Cryptography.Xml;
using System.Threading;
using System.Xml;
using System.Xml.Linq;
using LocalApi;

namespace SefazNfeApi
{
    /// <summary>
    /// Keeps received lots in memory under their protocol. ReceberLote requires at least two
    /// XML-DSig signatures that all verify, then gives each IdentificacaoRps an NFS-e number at
    /// once. ConsultarLoteRps therefore returns every note as soon as it is asked with a matching
    /// protocol and Cnpj. Dispatch goes by the body element's local name, while the SOAPAction
    /// header is only recorded in Acoes.
    /// </summary>
    public class SefazNfeApiServer : LocalApiServer
    {
        private const string Tempuri = "http://tempuri.org/";
        private readonly ConcurrentDictionary<string, Lote> lotes = new ConcurrentDictionary<string, Lote>();
        private int ultimoProtocolo;
        private int ultimaNfse;

        /// <summary>The SOAPAction of each request received, in order.</summary>
        public ConcurrentQueue<string> Acoes { get; } = new ConcurrentQueue<string>();

        private class Lote
        {
            public string Protocolo;
            public string NumeroLote;
            public string Cnpj;
            public string[] Rps;
            public int[] Nfse;
        }

        protected override LocalResponse Handle(LocalRequest request)
        {
            var acao = (request.Header("SOAPAction") ?? "").Trim('"');
            Acoes.Enqueue(acao);
            var envelope = XDocument.Parse(request.Body);
            var operacao = envelope.Descendants().First(e => e.Parent != null && e.Parent.Name.LocalName == "Body");
            var envio = operacao.Descendants().FirstOrDefault(e => e.Name.LocalName == "xmlEnvio")?.Value ?? "";

            switch (operacao.Name.LocalName)
            {
                case "RecepcionarLoteRps": return Soap("RecepcionarLoteRps", ReceberLote(envio));
                case "ConsultarLoteRps": return Soap("ConsultarLoteRps", ConsultarLote(envio));
                default: return LocalResponse.Text(500, "operação desconhecida: " + operacao.Name.LocalName, "text/plain");
            }
        }

        private XElement ReceberLote(string xml)
        {
            var documento = new XmlDocument { PreserveWhitespace = true };
            documento.LoadXml(xml);
            var assinaturas = documento.GetElementsByTagName("Signature", SignedXml.XmlDsigNamespaceUrl).Cast<XmlElement>().ToList();
            if (assinaturas.Count < 2 || assinaturas.Any(a => !Confere(documento, a)))
                return Mensagem("EnviarLoteRpsResposta", "E23", "Assinatura digital inválida ou ausente.");

            // Beyond the signatures, the lot is not checked; an ABRASF service also validates it
            // against its schema.
            var lote = XDocument.Parse(xml);
            var rps = lote.Descendants().Where(e => e.Name.LocalName == "IdentificacaoRps")
                          .Select(e => Valor(e, "Numero") + "/" + Valor(e, "Serie")).ToArray();
            var novo = new Lote
            {
                Protocolo = DateTime.Now.ToString("yyyyMMdd") + Interlocked.Increment(ref ultimoProtocolo).ToString("000000"),
                NumeroLote = Valor(lote.Root, "NumeroLote"),
                Cnpj = Valor(lote.Root, "Cnpj"),
                Rps = rps,
                Nfse = rps.Select(_ => Interlocked.Increment(ref ultimaNfse)).ToArray()
            };
            lotes[novo.Protocolo] = novo;
            return new XElement(XName.Get("EnviarLoteRpsResposta", "http://tempuri.org/servico_enviar_lote_rps_resposta.xsd"),
                new XElement(XName.Get("NumeroLote", "http://tempuri.org/servico_enviar_lote_rps_resposta.xsd"), novo.NumeroLote),
                new XElement(XName.Get("DataRecebimento", "http://tempuri.org/servico_enviar_lote_rps_resposta.xsd"), DateTime.Now.ToString("s")),
                new XElement(XName.Get("Protocolo", "http://tempuri.org/servico_enviar_lote_rps_resposta.xsd"), novo.Protocolo));
        }

        private XElement ConsultarLote(string xml)
        {
            var consulta = XDocument.Parse(xml);
            var protocolo = Valor(consulta.Root, "Protocolo");
            if (!lotes.TryGetValue(protocolo, out var lote) || lote.Cnpj != Valor(consulta.Root, "Cnpj"))
                return Mensagem("ConsultarLoteRpsResposta", "E86", "Número do protocolo de recebimento do lote inexistente na base de dados.");

            XNamespace ns = "http://tempuri.org/servico_consultar_lote_rps_resposta.xsd";
            return new XElement(ns + "ConsultarLoteRpsResposta",
                new XElement(ns + "ListaNfse",
                    lote.Rps.Select((rps, i) => new XElement(ns + "CompNfse",
                        new XElement(ns + "Nfse",
                            new XElement(ns + "InfNfse",
                                new XElement(ns + "Numero", lote.Nfse[i]),
                                new XElement(ns + "IdentificacaoRps",
                                    new XElement(ns + "Numero", rps.Split('/')[0]),
                                    new XElement(ns + "Serie", rps.Split('/')[1]))))))));
        }

        private static bool Confere(XmlDocument documento, XmlElement assinatura)
        {
            var signedXml = new SignedXml(documento);
            signedXml.LoadXml(assinatura);
            return signedXml.CheckSignature();
        }

        private static string Valor(XElement raiz, string nome)
            => raiz.Descendants().FirstOrDefault(e => e.Name.LocalName == nome)?.Value ?? "";

        private static XElement Mensagem(string resposta, string codigo, string mensagem)
        {
            XNamespace ns = "http://tempuri.org/tipos_complexos.xsd";
            return new XElement(ns + resposta,
                new XElement(ns + "ListaMensagemRetorno",
                    new XElement(ns + "MensagemRetorno",
                        new XElement(ns + "Codigo", codigo),
                        new XElement(ns + "Mensagem", mensagem),
                        new XElement(ns + "Correcao", "Verifique os dados enviados."))));
        }

        private static LocalResponse Soap(string operacao, XElement resultado)
        {
            XNamespace soap = "http://schemas.xmlsoap.org/soap/envelope/";
            XNamespace tempuri = Tempuri;
            var envelope = new XElement(soap + "Envelope", new XAttribute(XNamespace.Xmlns + "s", soap),
                new XElement(soap + "Body",
                    new XElement(tempuri + (operacao + "Response"), new XAttribute("xmlns", Tempuri),
                        new XElement(tempuri + (operacao + "Result"), resultado))));
            return LocalResponse.Text(200, envelope.ToString(SaveOptions.DisableFormatting), "text/xml; charset=utf-8");
        }
    }
}
