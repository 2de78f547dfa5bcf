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
using System;
using System.Collections.Concurrent;
using System.IO;
using System.IO.Compression;
using System.Linq;
using System.Security.Cryptography.Xml;
using System.Text;
using System.Threading;
using System.Xml;
using System.Xml.Linq;
using LocalApi;

namespace SefazMdfeApi
{
    public class SefazMdfeApiServer : LocalApiServer
    {
        private static readonly XNamespace Mdfe = "http://www.portalfiscal.inf.br/mdfe";
        private static readonly XNamespace Soap12 = "http://www.w3.org/2003/05/soap-envelope";
        private const string VerAplic = "SefazMdfeApi_3.00";
        private readonly ConcurrentDictionary<string, Manifesto> manifestos = new ConcurrentDictionary<string, Manifesto>();
        private long ultimoProtocolo;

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
            var envelope = XDocument.Parse(request.Body);
            var dados = envelope.Descendants().First(e => e.Parent != null && e.Parent.Name == Soap12 + "Body");
            var servico = dados.Name.Namespace;
            var operacao = servico.NamespaceName.Substring(servico.NamespaceName.LastIndexOf('/') + 1);
            Operacoes.Enqueue(operacao);

            switch (operacao)
            {
                case "MDFeStatusServico": return Soap(servico + "mdfeStatusServicoMDFResult", Status(envelope, dados.Elements().First()));
                case "MDFeRecepcaoSinc": return Soap(servico + "mdfeRecepcaoResult", Receber(Descompactar(dados.Value)));
                case "MDFeConsulta": return Soap(servico + "mdfeConsultaMDFResult", Consultar(dados.Elements().First()));
                case "MDFeRecepcaoEvento": return Soap(servico + "mdfeRecepcaoEventoResult", RegistrarEvento(dados.Elements().First()));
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
            var mdfe = XDocument.Parse(xml).Root;
            var inf = mdfe.Element(Mdfe + "infMDFe");
            var ide = inf.Element(Mdfe + "ide");
            var tpAmb = ide.Element(Mdfe + "tpAmb").Value;
            var cUF = ide.Element(Mdfe + "cUF").Value;
            var chave = ((string)inf.Attribute("Id") ?? "").Replace("MDFe", "");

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

            string cStat, xMotivo, protocolo = null;
            if (!Assinado(documento, "#" + (string)inf.Attribute("Id")))
            { cStat = "297"; xMotivo = "Rejeição: Assinatura difere do calculado"; }
            else if (!manifestos.TryGetValue(chave, out var manifesto) || manifesto.TpAmb != tpAmb)
            { cStat = "217"; xMotivo = "Rejeição: MDF-e não consta na base de dados da SEFAZ"; }
            else if (manifesto.Protocolo != nProt)
            { cStat = "222"; xMotivo = "Rejeição: Protocolo de Autorização de Uso difere do cadastrado"; }
            else if (manifesto.Evento != null)
            { cStat = "609"; xMotivo = "Rejeição: MDF-e já possui evento de cancelamento ou encerramento"; }
            else
            {
                cStat = "135";
                xMotivo = "Evento registrado e vinculado a MDF-e";
                protocolo = chave.Substring(0, 2) + "4" + DateTime.Now.ToString("yy") + Interlocked.Increment(ref ultimoProtocolo).ToString("0000000000");
                manifesto.Evento = tpEvento;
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
            if (protocolo != null)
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

        /// <summary>44 digits whose last one is the modulo-11 check digit of the 43 before it.</summary>
        private static bool ChaveValida(string chave)
        {
            if (chave.Length != 44 || !chave.All(char.IsDigit)) return false;
            int soma = 0, peso = 2;
            for (var i = 42; i >= 0; i--)
            {
                soma += (chave[i] - '0') * peso;
                peso = peso == 9 ? 2 : peso + 1;
            }
            var resto = soma % 11;
            return chave[43] - '0' == (resto < 2 ? 0 : 11 - resto);
        }

        /// <summary>One enveloped signature that verifies with the certificate it carries and references the given Id.</summary>
        private static bool Assinado(XmlDocument documento, string referencia)
        {
            var assinaturas = documento.GetElementsByTagName("Signature", SignedXml.XmlDsigNamespaceUrl);
            if (assinaturas.Count != 1) return false;
            var signedXml = new SignedXml(documento);
            signedXml.LoadXml((XmlElement)assinaturas[0]);
            return signedXml.SignedInfo.References.Count == 1
                && ((Reference)signedXml.SignedInfo.References[0]).Uri == referencia
                && signedXml.CheckSignature();
        }

        private static LocalResponse Soap(XName resultado, XElement conteudo)
        {
            var envelope = new XElement(Soap12 + "Envelope", new XAttribute(XNamespace.Xmlns + "soap", Soap12),
                new XElement(Soap12 + "Body", new XElement(resultado, conteudo)));
            return LocalResponse.Text(200, envelope.ToString(SaveOptions.DisableFormatting), "application/soap+xml; charset=utf-8");
        }
    }
}
