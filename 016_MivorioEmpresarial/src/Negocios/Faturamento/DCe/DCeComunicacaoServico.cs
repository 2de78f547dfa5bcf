/*
 * Builds DC-e XML, posts it to the authority's web service and keeps what comes back. GerarXmlDce
 * builds either the send document from the entry's TBL_DCE row and items, or a cancellation event
 * from its arguments. That string goes to TransmitirDce or CancelarDce, which both post through
 * Enviar and save the same XML under a key-based file name that AbrirXML opens later. Only an
 * accepted send (cStat 100) stores the protocol in TBL_DCE. PrepararDadosImpressaoDace copies that
 * protocol into the print rows, so it should run after transmission.
 */
using System;
using System.Diagnostics;
using System.IO;
using System.Linq;
using System.Net;
using System.Security.Cryptography.X509Certificates;
using System.Text;
using System.Xml.Linq;
using LinqToDB.Data;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.Negocios.Unimake.Nfe.DTo;

namespace Mivorio.Empresarial.Negocios.Faturamento.DCe
{
    /// <summary>
    /// The DC-e (electronic content declaration, TBL_DCE and TBL_DCE_ITENS) of the company and branch: its XML (send or
    /// cancellation event), the send and the cancellation to the authority's web service at the "UrlWebServiceDce" entry of the
    /// program's appSettings (with the certificate; the answer's cStat, xMotivo and nProt), the XML files kept under Archives\DCe,
    /// and the print rows of the DACE (TMP_DCE_IMPRESSAO, by entry and user).
    /// </summary>
    public class DCeComunicacaoServico
    {
        private static readonly XNamespace Ns = "http://www.portalfiscal.inf.br/dce";
        private readonly int _codigoEmpresa;
        private readonly int _codigoFilial;
        private readonly int _codigoUsuario;

        public DCeComunicacaoServico(int codigoEmpresa, int codigoFilial, int codigoUsuario)
        {
            _codigoEmpresa = codigoEmpresa;
            _codigoFilial = codigoFilial;
            _codigoUsuario = codigoUsuario;
        }

        /// <summary>
        /// Each read builds the folder under the program's base directory and creates it when
        /// missing, which is a no-op if it exists. Writers and AbrirXML therefore need no setup.
        /// </summary>
        private static string PastaXml
        {
            get
            {
                var pasta = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Archives", "DCe");
                Directory.CreateDirectory(pasta);
                return pasta;
            }
        }

        /// <summary>The DC-e XML of the entry ("Envio") or its cancellation event ("Cancelamento", with protocol and reason).</summary>
        public string GerarXmlDce(string chave, int codigoLancamento, string tipo, string protocolo, string justificativa, int sequenciaEvento)
        {
            // Only the exact, case-sensitive "Cancelamento" builds an event, without touching the
            // database. Any other value builds the send XML. The Id joins the literal prefix, the
            // key and the sequence padded to two digits, so key K with sequence 3 gives
            // "ID110111K03".
            if (tipo == "Cancelamento")
                return new XElement(Ns + "eventoDCe",
                    new XElement(Ns + "infEvento", new XAttribute("Id", $"ID110111{chave}{sequenciaEvento:00}"),
                        new XElement(Ns + "chDCe", chave),
                        new XElement(Ns + "dhEvento", DateTime.Now.ToString("yyyy-MM-ddTHH:mm:sszzz")),
                        new XElement(Ns + "tpEvento", "110111"),
                        new XElement(Ns + "nSeqEvento", sequenciaEvento),
                        new XElement(Ns + "detEvento", new XElement(Ns + "descEvento", "Cancelamento"), new XElement(Ns + "nProt", protocolo), new XElement(Ns + "xJust", justificativa)))).ToString(SaveOptions.DisableFormatting);

            using (var contexto = new BancoContexto())
            {
                // The header may be null when the entry has no TBL_DCE row, and the total then
                // becomes 0. Rows are dynamic, so fields are read below by casting to a dictionary
                // and picking the column name.
                var dce = contexto.Query<dynamic>("SELECT * FROM TBL_DCE WHERE CD_LANCAMENTO = @codigo", new DataParameter("codigo", codigoLancamento)).FirstOrDefault();
                var itens = contexto.Query<dynamic>("SELECT * FROM TBL_DCE_ITENS WHERE CD_LANCAMENTO = @codigo ORDER BY CD_ITEM", new DataParameter("codigo", codigoLancamento)).ToList();
                // Items are numbered from 1 in CD_ITEM order through i + 1. Quantities and values
                // use the invariant culture, so 12.5 is written as "12.5" whatever the machine's
                // culture is.
                var infDce = new XElement(Ns + "infDCe", new XAttribute("Id", "DCe" + chave),
                    new XElement(Ns + "ide", new XElement(Ns + "cDCe", codigoLancamento), new XElement(Ns + "dhEmi", DateTime.Now.ToString("yyyy-MM-ddTHH:mm:sszzz"))),
                    new XElement(Ns + "emit", new XElement(Ns + "cEmpresa", _codigoEmpresa), new XElement(Ns + "cFilial", _codigoFilial)),
                    itens.Select((item, i) => new XElement(Ns + "det", new XAttribute("nItem", i + 1),
                        new XElement(Ns + "prod", new XElement(Ns + "xProd", ((System.Collections.Generic.IDictionary<string, object>)item).Where(p => p.Key == "DS_MATERIAL").Select(p => Convert.ToString(p.Value)).FirstOrDefault()),
                            new XElement(Ns + "qCom", Convert.ToString(((System.Collections.Generic.IDictionary<string, object>)item).Where(p => p.Key == "NR_QUANTIDADE").Select(p => p.Value).FirstOrDefault(), System.Globalization.CultureInfo.InvariantCulture)),
                            new XElement(Ns + "vProd", Convert.ToString(((System.Collections.Generic.IDictionary<string, object>)item).Where(p => p.Key == "VL_TOTAL").Select(p => p.Value).FirstOrDefault(), System.Globalization.CultureInfo.InvariantCulture))))),
                    new XElement(Ns + "total", new XElement(Ns + "vDC", Convert.ToString(dce == null ? 0 : ((System.Collections.Generic.IDictionary<string, object>)dce).Where(p => p.Key == "VL_TOTAL").Select(p => p.Value).FirstOrDefault(), System.Globalization.CultureInfo.InvariantCulture))));
                return new XElement(Ns + "DCe", infDce).ToString(SaveOptions.DisableFormatting);
            }
        }

        /// <summary>
        /// Posts to the "autorizacao" service. The XML is saved only after a response has been
        /// parsed, so if Enviar throws, no file is written and TBL_DCE stays unchanged.
        /// </summary>
        public RetornoIteracaoDceDTo TransmitirDce(X509Certificate2 certificado, int codigoLancamento, string xml, string chave)
        {
            var retorno = Enviar(certificado, "autorizacao", xml);
            // Written whatever the cStat is, and it overwrites any earlier file for the same key.
            File.WriteAllText(Path.Combine(PastaXml, chave + "-dce.xml"), xml, Encoding.UTF8);
            // Any other status leaves the protocol as it was and only reaches the caller through
            // CStat and XMotivo.
            if (retorno.CStat == 100)
                using (var contexto = new BancoContexto())
                    contexto.Execute("UPDATE TBL_DCE SET NR_PROTOCOLO_DCE = @protocolo WHERE CD_LANCAMENTO = @codigo",
                        new DataParameter("protocolo", retorno.NumeroProtocolo), new DataParameter("codigo", codigoLancamento));
            return retorno;
        }

        /// <summary>
        /// Same flow as TransmitirDce, with the "evento" service and a "-can.xml" file; nothing is
        /// written to the database here.
        /// </summary>
        public RetornoIteracaoDceDTo CancelarDce(X509Certificate2 certificado, string xml, int codigoLancamento, string chave)
        {
            var retorno = Enviar(certificado, "evento", xml);
            File.WriteAllText(Path.Combine(PastaXml, chave + "-can.xml"), xml, Encoding.UTF8);
            return retorno;
        }

        /// <summary>Opens the DC-e's XML file (the cancellation's when cancelled).</summary>
        public void AbrirXML(int codigoLancamento, string chave, bool cancelada)
        {
            // The name must match the suffix TransmitirDce or CancelarDce used for the same key.
            var arquivo = Path.Combine(PastaXml, chave + (cancelada ? "-can.xml" : "-dce.xml"));
            if (!File.Exists(arquivo))
                throw new FileNotFoundException("O XML da DC-e não foi encontrado.", arquivo);
            Process.Start(arquivo);
        }

        /// <summary>Fills the DACE print rows of the entry for the user (TMP_DCE_IMPRESSAO, from TBL_DCE and TBL_DCE_ITENS).</summary>
        public void PrepararDadosImpressaoDace(int codigoLancamento)
        {
            using (var contexto = new BancoContexto())
            {
                // Deleting first makes a repeated preparation replace the user's rows instead of
                // duplicating them. Keying by user keeps two users printing one entry apart.
                contexto.Execute("DELETE FROM TMP_DCE_IMPRESSAO WHERE CD_LANCAMENTO = @codigo AND CD_USUARIO = @usuario",
                    new DataParameter("codigo", codigoLancamento), new DataParameter("usuario", _codigoUsuario));
                // The INNER JOIN means an entry without items inserts nothing. A protocol still
                // null before authorization is copied as null.
                contexto.Execute("INSERT INTO TMP_DCE_IMPRESSAO (CD_LANCAMENTO, CD_USUARIO, CD_ITEM, NR_CHAVE_DCE, NR_PROTOCOLO_DCE, DS_MATERIAL, NR_QUANTIDADE, VL_TOTAL) " +
                    "SELECT D.CD_LANCAMENTO, @usuario, I.CD_ITEM, D.NR_CHAVE_DCE, D.NR_PROTOCOLO_DCE, I.DS_MATERIAL, I.NR_QUANTIDADE, I.VL_TOTAL FROM TBL_DCE D INNER JOIN TBL_DCE_ITENS I ON I.CD_LANCAMENTO = D.CD_LANCAMENTO WHERE D.CD_LANCAMENTO = @codigo",
                    new DataParameter("codigo", codigoLancamento), new DataParameter("usuario", _codigoUsuario));
            }
        }

        /// <summary>
        /// Sends the XML as the raw request body; a null certificate sends the request without one.
        /// </summary>
        private static RetornoIteracaoDceDTo Enviar(X509Certificate2 certificado, string servico, string xml)
        {
            // Trimming the slash makes a base ending in "/" and one without it both give
            // "base/autorizacao".
            var url = Common.Http.ClienteApiJson.Endereco("UrlWebServiceDce").TrimEnd('/') + "/" + servico;
            var requisicao = (HttpWebRequest)WebRequest.Create(url);
            requisicao.Method = "POST";
            requisicao.ContentType = "application/xml; charset=utf-8";
            if (certificado != null)
                requisicao.ClientCertificates.Add(certificado);
            var corpo = Encoding.UTF8.GetBytes(xml);
            using (var fluxo = requisicao.GetRequestStream())
                fluxo.Write(corpo, 0, corpo.Length);
            string resposta;
            // GetResponse throws a WebException on an HTTP error status, so such answers never
            // reach parsing.
            using (var retorno = (HttpWebResponse)requisicao.GetResponse())
            using (var leitor = new StreamReader(retorno.GetResponseStream()))
                resposta = leitor.ReadToEnd();
            // A body that is not XML makes Parse throw. Valor takes the first element anywhere
            // with that local name, ignoring namespaces, and returns null when there is none.
            var documento = XDocument.Parse(resposta);
            string Valor(string nome) => documento.Descendants().FirstOrDefault(e => e.Name.LocalName == nome)?.Value;
            // A missing or non-numeric cStat leaves 0, so TransmitirDce stores no protocol. The
            // whole answer is still kept in XmlRetorno.
            int.TryParse(Valor("cStat"), out var cStat);
            return new RetornoIteracaoDceDTo { CStat = cStat, XMotivo = Valor("xMotivo"), NumeroProtocolo = Valor("nProt"), XmlRetorno = resposta };
        }
    }
}
