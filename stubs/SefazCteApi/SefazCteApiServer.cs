// Stand-in for the SEFAZ CT-e 2.00 web services (SVRS layout: /ws/<service>/<Service>.asmx, SOAP 1.1
// and 1.2, document/literal, header cteCabecMsg with cUF and versaoDados, body cteDadosMsg).
// GET ...?wsdl answers the WSDL of the service of that path, whose address is this server.
// CteStatusServico answers 107 (service running) for the UF of the header, and refuses a request
// without header; CteRecepcao receives a lot of CT-e and answers a receipt; for each CT-e it checks
// the Id (CTe + 44 digits whose last is the modulo-11 check digit and equals cDV) and the enveloped
// signature over infCte, and CteRetRecepcao answers, for that receipt, the authorization protocol
// of each CT-e or its rejection (invalid key, signature that does not verify, duplicate).
// CteConsulta answers the situation of a key from what was authorized and cancelled;
// CteInutilizacao voids a range whose Id (ID + cUF + CNPJ + mod + serie + nCTIni + nCTFin) matches
// its fields and whose signature verifies; CteRecepcaoEvento registers a signed cancellation or
// correction letter of an authorized CT-e. Numbers and protocols come from what was received.
using System;
using System.Collections.Concurrent;
using System.Linq;
using System.Security.Cryptography.Xml;
using System.Text.RegularExpressions;
using System.Threading;
using System.Xml;
using System.Xml.Linq;
using LocalApi;
using static LocalApi.SefazSvrs;

namespace SefazCteApi
{
    public class SefazCteApiServer : LocalApiServer
    {
        private static readonly XNamespace Cte = "http://www.portalfiscal.inf.br/cte";
        private static readonly XNamespace Soap12 = "http://www.w3.org/2003/05/soap-envelope";
        private const string VerAplic = "SefazCteApi_2.00";
        private readonly ConcurrentDictionary<string, Conhecimento> conhecimentos = new ConcurrentDictionary<string, Conhecimento>();
        private readonly ConcurrentDictionary<string, XElement[]> lotes = new ConcurrentDictionary<string, XElement[]>();
        private long ultimoProtocolo;
        private long ultimoRecibo;

        /// <summary>The operations received, in order.</summary>
        public ConcurrentQueue<string> Operacoes { get; } = new ConcurrentQueue<string>();

        /// <summary>The documents received in cteDadosMsg, in order.</summary>
        public ConcurrentQueue<string> Recebidos { get; } = new ConcurrentQueue<string>();

        private class Conhecimento
        {
            public string TpAmb;
            public string Protocolo;
            public string DhRecbto;
            public bool Cancelado;
        }

        /// <summary>Service (the WSDL's service name) and operation of each path folder.</summary>
        private static readonly (string Pasta, string Servico, string Operacao)[] Servicos =
        {
            ("cterecepcao", "CteRecepcao", "cteRecepcaoLote"),
            ("cteretrecepcao", "CteRetRecepcao", "cteRetRecepcao"),
            ("ctestatusservico", "CteStatusServico", "cteStatusServicoCT"),
            ("cteconsulta", "CteConsulta", "cteConsultaCT"),
            ("cteinutilizacao", "CteInutilizacao", "cteInutilizacaoCT"),
            ("cterecepcaoevento", "CteRecepcaoEvento", "cteRecepcaoEvento"),
        };

        protected override LocalResponse Handle(LocalRequest request)
        {
            var pasta = request.Path.Trim('/').Split('/').Reverse().Skip(1).FirstOrDefault()?.ToLowerInvariant();
            var servico = Servicos.FirstOrDefault(s => s.Pasta == pasta);
            if (servico.Servico == null) return LocalResponse.Text(404, "serviço desconhecido: " + request.Path, "text/plain");
            if (request.Method == "GET")
                return LocalResponse.Text(200, Wsdl("cte", "http://www.portalfiscal.inf.br/cte/wsdl/" + servico.Servico, servico.Servico, servico.Operacao, BaseUrl.TrimEnd('/') + request.Path), "text/xml; charset=utf-8");

            var envelope = XDocument.Parse(request.Body);
            var soap = envelope.Root.Name.Namespace;
            var tns = XNamespace.Get("http://www.portalfiscal.inf.br/cte/wsdl/" + servico.Servico);
            var cabecalho = envelope.Descendants(tns + "cteCabecMsg").FirstOrDefault();
            var cUF = cabecalho?.Element(tns + "cUF")?.Value;
            var dados = envelope.Descendants(tns + "cteDadosMsg").First().Elements().First();
            Operacoes.Enqueue(servico.Operacao);
            Recebidos.Enqueue(dados.ToString(SaveOptions.DisableFormatting));

            XElement resultado;
            switch (servico.Operacao)
            {
                case "cteStatusServicoCT": resultado = Status(cUF, dados); break;
                case "cteRecepcaoLote": resultado = ReceberLote(cUF, dados); break;
                case "cteRetRecepcao": resultado = ConsultarRecibo(dados); break;
                case "cteConsultaCT": resultado = Consultar(dados); break;
                case "cteInutilizacaoCT": resultado = Inutilizar(dados); break;
                default: resultado = RegistrarEvento(dados); break;
            }
            var resposta = new XElement(soap + "Envelope", new XAttribute(XNamespace.Xmlns + "soap", soap.NamespaceName),
                new XElement(soap + "Header", new XElement(tns + "cteCabecMsg", new XElement(tns + "cUF", cUF), new XElement(tns + "versaoDados", "2.00"))),
                new XElement(soap + "Body", new XElement(tns + (servico.Operacao + "Result"), resultado)));
            return LocalResponse.Text(200, resposta.ToString(SaveOptions.DisableFormatting),
                (soap == Soap12 ? "application/soap+xml" : "text/xml") + "; charset=utf-8");
        }

        /// <summary>
        /// The answer is 107 whenever the header carries a cUF. The real service can also report
        /// that it is stopped (108 or 109), which this stub never does.
        /// </summary>
        private static XElement Status(string cUF, XElement consulta)
        {
            var aceito = !string.IsNullOrEmpty(cUF);
            return new XElement(Cte + "retConsStatServCte", new XAttribute("versao", "2.00"),
                new XElement(Cte + "tpAmb", consulta.Element(Cte + "tpAmb")?.Value),
                new XElement(Cte + "verAplic", VerAplic),
                new XElement(Cte + "cStat", aceito ? "107" : "242"),
                new XElement(Cte + "xMotivo", aceito ? "Servico em Operacao" : "Rejeicao: Cabecalho da mensagem (cteCabecMsg) inexistente ou invalido"),
                new XElement(Cte + "cUF", aceito ? cUF : "43"),
                new XElement(Cte + "dhRecbto", DateTime.Now.ToString("yyyy-MM-ddTHH:mm:ss")));
        }

        private XElement ReceberLote(string cUF, XElement envio)
        {
            var recibo = (cUF ?? "43") + "0" + Interlocked.Increment(ref ultimoRecibo).ToString("0000000000000");
            var tpAmb = envio.Descendants(Cte + "tpAmb").FirstOrDefault()?.Value ?? "2";
            // The signatures are checked on the lot as received (the namespaces its root declares are
            // in scope of each infCte, as they were when it was signed).
            var lote = new XmlDocument { PreserveWhitespace = true };
            lote.LoadXml(envio.ToString(SaveOptions.DisableFormatting));
            var assinaturas = lote.DocumentElement.ChildNodes.OfType<XmlElement>().Where(e => e.LocalName == "CTe")
                .Select(e => e.ChildNodes.OfType<XmlElement>().FirstOrDefault(s => s.LocalName == "Signature" && s.NamespaceURI == SignedXml.XmlDsigNamespaceUrl)).ToArray();
            // Every CT-e of the lot is judged at once, while the lot is received, and the results
            // are stored under the receipt. This is why tMed is always 1 second.
            lotes[recibo] = envio.Elements(Cte + "CTe").Select((cte, i) => Autorizar(cte, lote, assinaturas[i])).ToArray();
            return new XElement(Cte + "retEnviCte", new XAttribute("versao", "2.00"),
                new XElement(Cte + "tpAmb", tpAmb),
                new XElement(Cte + "cUF", cUF),
                new XElement(Cte + "verAplic", VerAplic),
                new XElement(Cte + "cStat", "103"),
                new XElement(Cte + "xMotivo", "Lote recebido com sucesso"),
                new XElement(Cte + "infRec",
                    new XElement(Cte + "nRec", recibo),
                    new XElement(Cte + "dhRecbto", DateTime.Now.ToString("yyyy-MM-ddTHH:mm:ss")),
                    new XElement(Cte + "tMed", "1")));
        }

        /// <summary>The protCTe of one CT-e of a lot: authorized, or the reason it is refused.</summary>
        private XElement Autorizar(XElement cte, XmlDocument lote, XmlElement assinatura)
        {
            var inf = cte.Element(Cte + "infCte");
            var ide = inf.Element(Cte + "ide");
            var tpAmb = ide.Element(Cte + "tpAmb")?.Value;
            var id = (string)inf.Attribute("Id") ?? "";
            var chave = id.StartsWith("CTe") ? id.Substring(3) : "";

            if (!ChaveValida(chave) || chave.Substring(43) != ide.Element(Cte + "cDV")?.Value || chave.Substring(20, 2) != "57")
                return Protocolo(tpAmb, chave, null, "253", "Rejeicao: Digito Verificador da chave de acesso composta invalida");
            if (assinatura == null || !Confere(lote, assinatura, "#" + id))
                return Protocolo(tpAmb, chave, null, "297", "Rejeicao: Assinatura difere do calculado");
            var novo = new Conhecimento
            {
                TpAmb = tpAmb,
                Protocolo = chave.Substring(0, 2) + "3" + DateTime.Now.ToString("yy") + Interlocked.Increment(ref ultimoProtocolo).ToString("0000000000"),
                DhRecbto = DateTime.Now.ToString("yyyy-MM-ddTHH:mm:ss")
            };
            if (!conhecimentos.TryAdd(chave, novo))
                return Protocolo(tpAmb, chave, null, "204", "Rejeicao: Duplicidade de CT-e [nProt:" + conhecimentos[chave].Protocolo + "]");
            return Protocolo(tpAmb, chave, novo, "100", "Autorizado o uso do CT-e");
        }

        /// <summary>
        /// A receipt that is known always answers 104 with its protocols, because ReceberLote has
        /// already judged the whole lot. The real service processes lots asynchronously and can
        /// answer 105 (lot still in processing) until the lot is done, so a client has to be ready
        /// to query again.
        /// </summary>
        private XElement ConsultarRecibo(XElement consulta)
        {
            var recibo = consulta.Element(Cte + "nRec")?.Value ?? "";
            var tpAmb = consulta.Element(Cte + "tpAmb")?.Value;
            var achou = lotes.TryGetValue(recibo, out var protocolos);
            return new XElement(Cte + "retConsReciCTe", new XAttribute("versao", "2.00"),
                new XElement(Cte + "tpAmb", tpAmb),
                new XElement(Cte + "verAplic", VerAplic),
                new XElement(Cte + "nRec", recibo),
                new XElement(Cte + "cStat", achou ? "104" : "106"),
                new XElement(Cte + "xMotivo", achou ? "Lote processado" : "Lote nao localizado"),
                new XElement(Cte + "cUF", recibo.Length >= 2 ? recibo.Substring(0, 2) : "43"),
                achou ? protocolos : null);
        }

        private XElement Consultar(XElement consulta)
        {
            var tpAmb = consulta.Element(Cte + "tpAmb")?.Value;
            var chave = consulta.Element(Cte + "chCTe")?.Value ?? "";
            var retorno = new XElement(Cte + "retConsSitCTe", new XAttribute("versao", "2.00"),
                new XElement(Cte + "tpAmb", tpAmb), new XElement(Cte + "verAplic", VerAplic));
            if (!conhecimentos.TryGetValue(chave, out var cte) || cte.TpAmb != tpAmb)
                retorno.Add(new XElement(Cte + "cStat", "217"), new XElement(Cte + "xMotivo", "Rejeicao: CT-e nao consta na base de dados da SEFAZ"));
            else
                retorno.Add(new XElement(Cte + "cStat", cte.Cancelado ? "101" : "100"),
                    new XElement(Cte + "xMotivo", cte.Cancelado ? "Cancelamento de CT-e homologado" : "Autorizado o uso do CT-e"),
                    new XElement(Cte + "cUF", chave.Substring(0, 2)),
                    Protocolo(tpAmb, chave, cte, "100", "Autorizado o uso do CT-e"));
            return retorno;
        }

        private XElement Inutilizar(XElement inutilizacao)
        {
            var documento = new XmlDocument { PreserveWhitespace = true };
            documento.LoadXml(inutilizacao.ToString(SaveOptions.DisableFormatting));
            var inf = inutilizacao.Element(Cte + "infInut");
            string Campo(string nome) => inf.Element(Cte + nome)?.Value ?? "";
            var id = (string)inf.Attribute("Id") ?? "";
            var esperado = "ID" + Campo("cUF") + Campo("CNPJ") + Campo("mod") + Campo("serie").PadLeft(3, '0')
                           + Campo("nCTIni").PadLeft(9, '0') + Campo("nCTFin").PadLeft(9, '0');

            string cStat, xMotivo, protocolo = null;
            if (!Regex.IsMatch(id, "^ID[0-9]{39}$") || id != esperado)
            { cStat = "215"; xMotivo = "Rejeicao: Falha no schema XML (Id de inutilizacao invalido)"; }
            else if (!Assinado(documento, "#" + id))
            { cStat = "297"; xMotivo = "Rejeicao: Assinatura difere do calculado"; }
            else if (int.Parse(Campo("nCTIni")) > int.Parse(Campo("nCTFin")))
            { cStat = "220"; xMotivo = "Rejeicao: Faixa de numeracao invalida"; }
            else
            {
                cStat = "102";
                xMotivo = "Inutilizacao de numero homologado";
                protocolo = Campo("cUF") + "3" + DateTime.Now.ToString("yy") + Interlocked.Increment(ref ultimoProtocolo).ToString("0000000000");
            }
            return new XElement(Cte + "retInutCTe", new XAttribute("versao", "2.00"),
                new XElement(Cte + "infInut",
                    new XElement(Cte + "tpAmb", Campo("tpAmb")),
                    new XElement(Cte + "verAplic", VerAplic),
                    new XElement(Cte + "cStat", cStat),
                    new XElement(Cte + "xMotivo", xMotivo),
                    new XElement(Cte + "cUF", Campo("cUF")),
                    protocolo == null ? null : new XElement(Cte + "nProt", protocolo)));
        }

        private XElement RegistrarEvento(XElement evento)
        {
            var documento = new XmlDocument { PreserveWhitespace = true };
            documento.LoadXml(evento.ToString(SaveOptions.DisableFormatting));
            var inf = evento.Element(Cte + "infEvento");
            string Campo(string nome) => inf.Element(Cte + nome)?.Value ?? "";
            var chave = Campo("chCTe");
            var tpEvento = Campo("tpEvento");
            var id = (string)inf.Attribute("Id") ?? "";
            var detalhe = inf.Element(Cte + "detEvento")?.Elements().FirstOrDefault();

            string cStat, xMotivo, protocolo = null;
            if (id != "ID" + tpEvento + chave + Campo("nSeqEvento").PadLeft(2, '0') || id.Length != 54)
            { cStat = "215"; xMotivo = "Rejeicao: Falha no schema XML (Id do evento invalido)"; }
            else if (!Assinado(documento, "#" + id))
            { cStat = "297"; xMotivo = "Rejeicao: Assinatura difere do calculado"; }
            else if (!conhecimentos.TryGetValue(chave, out var cte) || cte.TpAmb != Campo("tpAmb"))
            { cStat = "217"; xMotivo = "Rejeicao: CT-e nao consta na base de dados da SEFAZ"; }
            else if (cte.Cancelado)
            { cStat = "218"; xMotivo = "Rejeicao: CT-e ja esta cancelado na base de dados da SEFAZ"; }
            else if (tpEvento == "110111" && detalhe?.Element(Cte + "nProt")?.Value != cte.Protocolo)
            { cStat = "222"; xMotivo = "Rejeicao: Protocolo de Autorizacao de Uso difere do cadastrado"; }
            else if (tpEvento != "110111" && tpEvento != "110110")
            { cStat = "490"; xMotivo = "Rejeicao: Tipo do evento invalido"; }
            else
            {
                cStat = "135";
                xMotivo = "Evento registrado e vinculado ao CT-e";
                protocolo = chave.Substring(0, 2) + "3" + DateTime.Now.ToString("yy") + Interlocked.Increment(ref ultimoProtocolo).ToString("0000000000");
                if (tpEvento == "110111") cte.Cancelado = true;
            }
            return new XElement(Cte + "retEventoCTe", new XAttribute("versao", "2.00"),
                new XElement(Cte + "infEvento",
                    new XElement(Cte + "tpAmb", Campo("tpAmb")),
                    new XElement(Cte + "verAplic", VerAplic),
                    new XElement(Cte + "cOrgao", Campo("cOrgao")),
                    new XElement(Cte + "cStat", cStat),
                    new XElement(Cte + "xMotivo", xMotivo),
                    new XElement(Cte + "chCTe", chave),
                    new XElement(Cte + "tpEvento", tpEvento),
                    new XElement(Cte + "nSeqEvento", Campo("nSeqEvento")),
                    new XElement(Cte + "dhRegEvento", DateTime.Now.ToString("yyyy-MM-ddTHH:mm:ss")),
                    protocolo == null ? null : new XElement(Cte + "nProt", protocolo)));
        }

        private static XElement Protocolo(string tpAmb, string chave, Conhecimento cte, string cStat, string xMotivo) =>
            new XElement(Cte + "protCTe", new XAttribute("versao", "2.00"),
                new XElement(Cte + "infProt",
                    new XElement(Cte + "tpAmb", tpAmb),
                    new XElement(Cte + "verAplic", VerAplic),
                    new XElement(Cte + "chCTe", chave),
                    new XElement(Cte + "dhRecbto", cte?.DhRecbto ?? DateTime.Now.ToString("yyyy-MM-ddTHH:mm:ss")),
                    cte == null ? null : new XElement(Cte + "nProt", cte.Protocolo),
                    new XElement(Cte + "cStat", cStat),
                    new XElement(Cte + "xMotivo", xMotivo)));
    }
}
