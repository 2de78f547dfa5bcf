// Stand-in for the SEFAZ MDF-e 3.00 web services (SOAP 1.2, document/literal, SVRS):
// MDFeStatusServico/mdfeStatusServicoMDF answers that the service runs for the UF of the
// mdfeCabecMsg header (and refuses a request without it);
// MDFeRecepcaoSinc/mdfeRecepcao receives a manifest compressed in gzip and Base64, checks its
// access key (44 digits, check digit modulo 11, the same as the Id of infMDFe) and its enveloped
// signature over infMDFe, and answers an authorization protocol or a rejection (duplicate key,
// invalid key, signature that does not verify). MDFeConsulta/mdfeConsultaMDF answers the situation of
// a key from the manifests and events received; MDFeRecepcaoEvento/mdfeRecepcaoEvento registers a
// signed cancellation or closing event of an authorized manifest. Numbers and protocols come from what
// was received.
// The MDF-e 1.00 services of the same host (SOAP 1.1 and 1.2, header mdfeCabecMsg, body mdfeDadosMsg):
// GET .../<Service>.asmx?wsdl answers the WSDL of that service, whose address is this server;
// MDFeRecepcao/mdfeRecepcaoLote receives a lot (enviMDFe) and answers a receipt, and
// MDFeRetRecepcao/mdfeRetRecepcao answers, for that receipt, the protocol of the manifest or its
// rejection, with the same checks as mdfeRecepcao; MDFeConsNaoEnc/mdfeConsNaoEnc lists the authorized
// manifests of a CNPJ with no cancellation or closing; MDFeRecepcaoEvento also registers the inclusion
// of a driver (110114, CPF with valid check digits) in an authorized manifest not yet cancelled or closed.
using System;
using System.Collections.Concurrent;
using System.Collections.Generic;
using System.IO;
using System.IO.Compression;
using System.Linq;
using System.Security.Cryptography.Xml;
using System.Text;
using System.Threading;
using System.Xml;
using System.Xml.Linq;
using LocalApi;
using static LocalApi.SefazSvrs;

namespace SefazMdfeApi
{
    /// <summary>
    /// Dispatches each POST on the namespace of the SOAP body's first element, whose last path
    /// segment names the service, and records that name in Operacoes; a GET instead returns a
    /// generated WSDL. The manifestos dictionary, keyed by the 44-digit access key, is shared by
    /// reception, query, open-manifest listing and events. Each entry holds the protocol and at
    /// most one cancellation or closing, set by RegistrarEvento. ReceberLote runs Receber at once
    /// and files the resulting protMDFe under a new receipt in lotes, so MDFeRetRecepcao only finds
    /// receipts issued earlier by the same instance. All this state lives only in this object's
    /// memory.
    /// </summary>
    public class SefazMdfeApiServer : LocalApiServer
    {
        private static readonly XNamespace Mdfe = "http://www.portalfiscal.inf.br/mdfe";
        private const string VerAplic = "SefazMdfeApi_3.00";
        private readonly ConcurrentDictionary<string, Manifesto> manifestos = new ConcurrentDictionary<string, Manifesto>();
        private readonly ConcurrentDictionary<string, XElement> lotes = new ConcurrentDictionary<string, XElement>();
        private long ultimoProtocolo;
        private long ultimoRecibo;

        /// <summary>Operation of each service, as its WSDL publishes it.</summary>
        private static readonly Dictionary<string, string> OperacoesWsdl = new Dictionary<string, string>
        {
            { "MDFeStatusServico", "mdfeStatusServicoMDF" }, { "MDFeRecepcao", "mdfeRecepcaoLote" },
            { "MDFeRetRecepcao", "mdfeRetRecepcao" }, { "MDFeConsulta", "mdfeConsultaMDF" },
            { "MDFeRecepcaoEvento", "mdfeRecepcaoEvento" }, { "MDFeConsNaoEnc", "mdfeConsNaoEnc" },
        };

        /// <summary>The operations received, in order (local name of the body element's wsdl namespace + operation).</summary>
        public ConcurrentQueue<string> Operacoes { get; } = new ConcurrentQueue<string>();

        /// <summary>The manifests received by mdfeRecepcao, decompressed, in order.</summary>
        public ConcurrentQueue<string> Recebidos { get; } = new ConcurrentQueue<string>();

        private class Manifesto
        {
            public string TpAmb;
            public string Protocolo;
            public string DhRecbto;
            public string Evento;
            public string EventoXml;
        }

        protected override LocalResponse Handle(LocalRequest request)
        {
            if (request.Method == "GET")
            {
                var nome = Path.GetFileNameWithoutExtension(request.Path);
                return OperacoesWsdl.TryGetValue(nome, out var operacaoWsdl)
                    ? LocalResponse.Text(200, Wsdl("mdfe", "http://www.portalfiscal.inf.br/mdfe/wsdl/" + nome, nome, operacaoWsdl, BaseUrl.TrimEnd('/') + request.Path), "text/xml; charset=utf-8")
                    : LocalResponse.Text(404, "serviço desconhecido: " + request.Path, "text/plain");
            }

            var envelope = XDocument.Parse(request.Body);
            var soap = envelope.Root.Name.Namespace;
            var dados = envelope.Descendants().First(e => e.Parent != null && e.Parent.Name == soap + "Body");
            var servico = dados.Name.Namespace;
            var operacao = servico.NamespaceName.Substring(servico.NamespaceName.LastIndexOf('/') + 1);
            Operacoes.Enqueue(operacao);

            switch (operacao)
            {
                case "MDFeStatusServico": return Soap(soap, servico + "mdfeStatusServicoMDFResult", Status(envelope, dados.Elements().First()));
                case "MDFeRecepcaoSinc": return Soap(soap, servico + "mdfeRecepcaoResult", Receber(Descompactar(dados.Value)));
                case "MDFeRecepcao": return Soap(soap, servico + "mdfeRecepcaoLoteResult", ReceberLote(dados.Elements().First()));
                case "MDFeRetRecepcao": return Soap(soap, servico + "mdfeRetRecepcaoResult", ConsultarRecibo(dados.Elements().First()));
                case "MDFeConsulta": return Soap(soap, servico + "mdfeConsultaMDFResult", Consultar(dados.Elements().First()));
                case "MDFeConsNaoEnc": return Soap(soap, servico + "mdfeConsNaoEncResult", ConsultarNaoEncerrados(envelope, dados.Elements().First()));
                case "MDFeRecepcaoEvento": return Soap(soap, servico + "mdfeRecepcaoEventoResult", RegistrarEvento(dados.Elements().First()));
                default: return LocalResponse.Text(500, "serviço desconhecido: " + servico.NamespaceName, "text/plain");
            }
        }

        private XElement Status(XDocument envelope, XElement consulta)
        {
            var cabecalho = envelope.Descendants().FirstOrDefault(e => e.Name.LocalName == "mdfeCabecMsg");
            var cUF = cabecalho?.Elements().FirstOrDefault(e => e.Name.LocalName == "cUF")?.Value;
            var versao = cabecalho?.Elements().FirstOrDefault(e => e.Name.LocalName == "versaoDados")?.Value;
            var aceito = !string.IsNullOrEmpty(cUF) && versao == consulta.Attribute("versao")?.Value;
            return new XElement(Mdfe + "retConsStatServMDFe", new XAttribute("versao", "3.00"),
                new XElement(Mdfe + "tpAmb", consulta.Element(Mdfe + "tpAmb").Value),
                new XElement(Mdfe + "verAplic", VerAplic),
                new XElement(Mdfe + "cStat", aceito ? "107" : "242"),
                new XElement(Mdfe + "xMotivo", aceito ? "Serviço em Operação" : "Rejeição: Cabeçalho da mensagem (mdfeCabecMsg) inexistente ou inválido"),
                new XElement(Mdfe + "cUF", aceito ? cUF : "43"),
                new XElement(Mdfe + "dhRecbto", DateTime.Now.ToString("yyyy-MM-ddTHH:mm:sszzz")));
        }

        private string Descompactar(string base64)
        {
            using (var entrada = new GZipStream(new MemoryStream(Convert.FromBase64String(base64.Trim())), CompressionMode.Decompress))
            using (var leitor = new StreamReader(entrada, Encoding.UTF8))
            {
                var xml = leitor.ReadToEnd();
                Recebidos.Enqueue(xml);
                return xml;
            }
        }

        private XElement Receber(string xml)
        {
            var documento = new XmlDocument { PreserveWhitespace = true };
            documento.LoadXml(xml);
            var raiz = XDocument.Parse(xml).Root;
            var mdfe = raiz.Name == Mdfe + "MDFe" ? raiz : raiz.Element(Mdfe + "MDFe");
            var inf = mdfe.Element(Mdfe + "infMDFe");
            var ide = inf.Element(Mdfe + "ide");
            var tpAmb = ide.Element(Mdfe + "tpAmb").Value;
            var cUF = ide.Element(Mdfe + "cUF").Value;
            var chave = ((string)inf.Attribute("Id") ?? "").Replace("MDFe", "");

            // Reception here checks only the key and its check digit against cUF and cDV, then the
            // signature over infMDFe, then duplicity. The SEFAZ service also validates the message
            // against the MDF-e XML schema and many business rules, which this stub does not.
            if (!ChaveValida(chave) || chave.Substring(0, 2) != cUF || chave.Substring(43) != ide.Element(Mdfe + "cDV").Value)
                return Retorno(tpAmb, cUF, "253", "Rejeição: Dígito verificador da chave de acesso composta inválida");
            if (!Assinado(documento, "#" + inf.Attribute("Id").Value))
                return Retorno(tpAmb, cUF, "297", "Rejeição: Assinatura difere do calculado");

            var novo = new Manifesto
            {
                TpAmb = tpAmb,
                Protocolo = cUF + "4" + DateTime.Now.ToString("yy") + Interlocked.Increment(ref ultimoProtocolo).ToString("0000000000"),
                DhRecbto = DateTime.Now.ToString("yyyy-MM-ddTHH:mm:sszzz")
            };
            if (!manifestos.TryAdd(chave, novo))
                return Retorno(tpAmb, cUF, "204", "Rejeição: Duplicidade de MDF-e [nProt:" + manifestos[chave].Protocolo + "]");

            var retorno = Retorno(tpAmb, cUF, "100", "Autorizado o uso do MDF-e");
            retorno.Add(new XElement(Mdfe + "protMDFe", new XAttribute("versao", "3.00"), InfProt(chave, novo)));
            return retorno;
        }

        /// <summary>Receives a lot of the 1.00 layout: its manifest goes through the checks of mdfeRecepcao
        /// (the signature within the lot as sent) and the answer (protocol or rejection) waits under a new
        /// receipt number.</summary>
        private XElement ReceberLote(XElement envio)
        {
            var mdfe = envio.Element(Mdfe + "MDFe");
            var xml = envio.ToString(SaveOptions.DisableFormatting);
            Recebidos.Enqueue(xml);
            var ide = mdfe.Element(Mdfe + "infMDFe").Element(Mdfe + "ide");
            var tpAmb = ide.Element(Mdfe + "tpAmb").Value;
            var cUF = ide.Element(Mdfe + "cUF").Value;
            // The outcome is fixed when the lot arrives, so a later MDFeRetRecepcao for this
            // receipt never reports the lot as still being processed, as the asynchronous SEFAZ
            // service can.
            var retorno = Receber(xml);
            var protocolo = retorno.Element(Mdfe + "protMDFe") ?? new XElement(Mdfe + "protMDFe", new XAttribute("versao", envio.Attribute("versao")?.Value),
                new XElement(Mdfe + "infProt",
                    new XElement(Mdfe + "tpAmb", tpAmb),
                    new XElement(Mdfe + "verAplic", VerAplic),
                    new XElement(Mdfe + "chMDFe", ((string)mdfe.Element(Mdfe + "infMDFe").Attribute("Id") ?? "").Replace("MDFe", "")),
                    new XElement(Mdfe + "dhRecbto", DateTime.Now.ToString("yyyy-MM-ddTHH:mm:sszzz")),
                    new XElement(Mdfe + "cStat", retorno.Element(Mdfe + "cStat").Value),
                    new XElement(Mdfe + "xMotivo", retorno.Element(Mdfe + "xMotivo").Value)));
            var recibo = cUF + "4" + Interlocked.Increment(ref ultimoRecibo).ToString("000000000000");
            lotes[recibo] = protocolo;
            return new XElement(Mdfe + "retEnviMDFe", new XAttribute("versao", envio.Attribute("versao")?.Value),
                new XElement(Mdfe + "tpAmb", tpAmb),
                new XElement(Mdfe + "cUF", cUF),
                new XElement(Mdfe + "verAplic", VerAplic),
                new XElement(Mdfe + "cStat", "103"),
                new XElement(Mdfe + "xMotivo", "Lote recebido com sucesso"),
                new XElement(Mdfe + "infRec",
                    new XElement(Mdfe + "nRec", recibo),
                    new XElement(Mdfe + "dhRecbto", DateTime.Now.ToString("yyyy-MM-ddTHH:mm:sszzz")),
                    new XElement(Mdfe + "tMed", "1")));
        }

        private XElement ConsultarRecibo(XElement consulta)
        {
            var recibo = consulta.Element(Mdfe + "nRec")?.Value ?? "";
            var achou = lotes.TryGetValue(recibo, out var protocolo);
            return new XElement(Mdfe + "retConsReciMDFe", new XAttribute("versao", consulta.Attribute("versao")?.Value),
                new XElement(Mdfe + "tpAmb", consulta.Element(Mdfe + "tpAmb")?.Value),
                new XElement(Mdfe + "verAplic", VerAplic),
                new XElement(Mdfe + "nRec", recibo),
                new XElement(Mdfe + "cStat", achou ? "104" : "106"),
                new XElement(Mdfe + "xMotivo", achou ? "Lote processado" : "Lote não localizado"),
                new XElement(Mdfe + "cUF", recibo.Length >= 2 ? recibo.Substring(0, 2) : "43"),
                achou ? protocolo : null);
        }

        /// <summary>The authorized manifests of the CNPJ (positions 7 to 20 of the key) in the environment
        /// asked, with no cancellation or closing registered.</summary>
        private XElement ConsultarNaoEncerrados(XDocument envelope, XElement consulta)
        {
            var tpAmb = consulta.Element(Mdfe + "tpAmb").Value;
            var cnpj = consulta.Element(Mdfe + "CNPJ").Value;
            var cUF = envelope.Descendants().FirstOrDefault(e => e.Name.LocalName == "mdfeCabecMsg")?.Elements().FirstOrDefault(e => e.Name.LocalName == "cUF")?.Value;
            var abertos = manifestos.Where(m => m.Key.Substring(6, 14) == cnpj && m.Value.TpAmb == tpAmb && m.Value.Evento == null)
                .OrderBy(m => m.Value.Protocolo)
                .Select(m => new XElement(Mdfe + "infMDFe", new XElement(Mdfe + "chMDFe", m.Key), new XElement(Mdfe + "nProt", m.Value.Protocolo)))
                .ToList();
            return new XElement(Mdfe + "retConsMDFeNaoEnc", new XAttribute("versao", consulta.Attribute("versao")?.Value),
                new XElement(Mdfe + "tpAmb", tpAmb),
                new XElement(Mdfe + "verAplic", VerAplic),
                new XElement(Mdfe + "cStat", abertos.Count > 0 ? "111" : "112"),
                new XElement(Mdfe + "xMotivo", abertos.Count > 0 ? "Consulta não encerrados localizou MDF-e nessa situação" : "Consulta não encerrados não localizou MDF-e nessa situação"),
                new XElement(Mdfe + "cUF", cUF),
                abertos);
        }

        private XElement Consultar(XElement consulta)
        {
            var tpAmb = consulta.Element(Mdfe + "tpAmb").Value;
            var chave = consulta.Element(Mdfe + "chMDFe").Value;
            var cUF = chave.Substring(0, 2);
            var retorno = new XElement(Mdfe + "retConsSitMDFe", new XAttribute("versao", "3.00"),
                new XElement(Mdfe + "tpAmb", tpAmb), new XElement(Mdfe + "verAplic", VerAplic));
            if (!manifestos.TryGetValue(chave, out var manifesto) || manifesto.TpAmb != tpAmb)
            {
                retorno.Add(new XElement(Mdfe + "cStat", "217"), new XElement(Mdfe + "xMotivo", "Rejeição: MDF-e não consta na base de dados da SEFAZ"), new XElement(Mdfe + "cUF", cUF));
                return retorno;
            }
            var cancelado = manifesto.Evento == "110111";
            retorno.Add(new XElement(Mdfe + "cStat", cancelado ? "101" : manifesto.Evento == "110112" ? "132" : "100"),
                new XElement(Mdfe + "xMotivo", cancelado ? "Cancelamento de MDF-e homologado" : manifesto.Evento == "110112" ? "Encerramento de MDF-e homologado" : "Autorizado o uso do MDF-e"),
                new XElement(Mdfe + "cUF", cUF),
                new XElement(Mdfe + "protMDFe", new XAttribute("versao", "3.00"), InfProt(chave, manifesto)));
            if (manifesto.EventoXml != null)
                retorno.Add(new XElement(Mdfe + "procEventoMDFe", new XAttribute("versao", "3.00"), XElement.Parse(manifesto.EventoXml)));
            return retorno;
        }

        private XElement RegistrarEvento(XElement evento)
        {
            var documento = new XmlDocument { PreserveWhitespace = true };
            documento.LoadXml(evento.ToString(SaveOptions.DisableFormatting));
            var inf = evento.Element(Mdfe + "infEvento");
            var tpAmb = inf.Element(Mdfe + "tpAmb").Value;
            var chave = inf.Element(Mdfe + "chMDFe").Value;
            var tpEvento = inf.Element(Mdfe + "tpEvento").Value;
            var detalhe = inf.Element(Mdfe + "detEvento").Elements().FirstOrDefault();
            var nProt = detalhe?.Element(Mdfe + "nProt")?.Value;
            var inclusao = tpEvento == "110114";
            var cpf = detalhe?.Element(Mdfe + "condutor")?.Element(Mdfe + "CPF")?.Value ?? "";

            string cStat, xMotivo, protocolo = null;
            if (!Assinado(documento, "#" + (string)inf.Attribute("Id")))
            { cStat = "297"; xMotivo = "Rejeição: Assinatura difere do calculado"; }
            else if (!manifestos.TryGetValue(chave, out var manifesto) || manifesto.TpAmb != tpAmb)
            { cStat = "217"; xMotivo = "Rejeição: MDF-e não consta na base de dados da SEFAZ"; }
            else if (!inclusao && manifesto.Protocolo != nProt)
            { cStat = "222"; xMotivo = "Rejeição: Protocolo de Autorização de Uso difere do cadastrado"; }
            else if (inclusao && !CpfValido(cpf))
            { cStat = "640"; xMotivo = "Rejeição: CPF do condutor inválido"; }
            else if (manifesto.Evento != null)
            { cStat = "609"; xMotivo = "Rejeição: MDF-e já possui evento de cancelamento ou encerramento"; }
            else
            {
                cStat = "135";
                xMotivo = "Evento registrado e vinculado a MDF-e";
                protocolo = chave.Substring(0, 2) + "4" + DateTime.Now.ToString("yy") + Interlocked.Increment(ref ultimoProtocolo).ToString("0000000000");
                if (!inclusao) manifesto.Evento = tpEvento;
            }

            var retorno = new XElement(Mdfe + "retEventoMDFe", new XAttribute("versao", "3.00"),
                new XElement(Mdfe + "infEvento",
                    new XElement(Mdfe + "tpAmb", tpAmb),
                    new XElement(Mdfe + "verAplic", VerAplic),
                    new XElement(Mdfe + "cOrgao", inf.Element(Mdfe + "cOrgao").Value),
                    new XElement(Mdfe + "cStat", cStat),
                    new XElement(Mdfe + "xMotivo", xMotivo),
                    new XElement(Mdfe + "chMDFe", chave),
                    new XElement(Mdfe + "tpEvento", tpEvento),
                    new XElement(Mdfe + "nSeqEvento", inf.Element(Mdfe + "nSeqEvento").Value),
                    new XElement(Mdfe + "dhRegEvento", DateTime.Now.ToString("yyyy-MM-ddTHH:mm:sszzz")),
                    protocolo == null ? null : new XElement(Mdfe + "nProt", protocolo)));
            if (protocolo != null && !inclusao)
                manifestos[chave].EventoXml = new XElement(Mdfe + "procEventoMDFe", evento, retorno).ToString(SaveOptions.DisableFormatting);
            return retorno;
        }

        private static XElement InfProt(string chave, Manifesto manifesto) =>
            new XElement(Mdfe + "infProt",
                new XElement(Mdfe + "tpAmb", manifesto.TpAmb),
                new XElement(Mdfe + "verAplic", VerAplic),
                new XElement(Mdfe + "chMDFe", chave),
                new XElement(Mdfe + "dhRecbto", manifesto.DhRecbto),
                new XElement(Mdfe + "nProt", manifesto.Protocolo),
                new XElement(Mdfe + "cStat", "100"),
                new XElement(Mdfe + "xMotivo", "Autorizado o uso do MDF-e"));

        private static XElement Retorno(string tpAmb, string cUF, string cStat, string xMotivo) =>
            new XElement(Mdfe + "retMDFe", new XAttribute("versao", "3.00"),
                new XElement(Mdfe + "tpAmb", tpAmb),
                new XElement(Mdfe + "cUF", cUF),
                new XElement(Mdfe + "verAplic", VerAplic),
                new XElement(Mdfe + "cStat", cStat),
                new XElement(Mdfe + "xMotivo", xMotivo));

        /// <summary>11 digits, not all the same, whose last two are the modulo-11 check digits.</summary>
        private static bool CpfValido(string cpf)
        {
            if (cpf.Length != 11 || !cpf.All(char.IsDigit) || cpf.Distinct().Count() == 1) return false;
            for (var n = 9; n <= 10; n++)
            {
                var soma = 0;
                for (var i = 0; i < n; i++) soma += (cpf[i] - '0') * (n + 1 - i);
                var resto = soma * 10 % 11 % 10;
                if (cpf[n] - '0' != resto) return false;
            }
            return true;
        }
    }
}
