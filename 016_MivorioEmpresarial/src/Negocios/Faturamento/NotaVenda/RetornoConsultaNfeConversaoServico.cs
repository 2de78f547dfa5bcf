using System;
using System.Globalization;
using System.Linq;
using System.Xml.Linq;

namespace Mivorio.Empresarial.Negocios.Faturamento.NotaVenda
{
    /// <summary>Reads the SEFAZ answer to an NF-e status query (retConsSitNFe with its protNFe) saved to a file.</summary>
    public static class RetornoConsultaNfeConversaoServico
    {
        /// <summary>The answer's status, reason, environment, application version and the authorization protocol.</summary>
        public static RetornoConsultaNfe ParsearArquivo(string caminhoArquivo)
        {
            var xml = XDocument.Load(caminhoArquivo);
            // The protocol's own values (infProt) come before the envelope's.
            var infProt = xml.Descendants().FirstOrDefault(e => e.Name.LocalName == "infProt");
            string Valor(string nome) =>
                (infProt?.Elements().FirstOrDefault(e => e.Name.LocalName == nome) ?? xml.Descendants().FirstOrDefault(e => e.Name.LocalName == nome))?.Value ?? "";

            var recebimento = Valor("dhRecbto");
            return new RetornoConsultaNfe
            {
                CodigoStatus = Valor("cStat"),
                Motivo = Valor("xMotivo"),
                TpAmb = Valor("tpAmb"),
                VerAplic = Valor("verAplic"),
                NumeroProtocolo = Valor("nProt"),
                DigVal = Valor("digVal"),
                DtProtocolo = DateTimeOffset.TryParse(recebimento, CultureInfo.InvariantCulture, DateTimeStyles.None, out var data)
                    ? data.ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture) : recebimento,
            };
        }
    }

    /// <summary>The values of an NF-e status query's answer.</summary>
    public class RetornoConsultaNfe
    {
        public string CodigoStatus { get; set; }
        public string Motivo { get; set; }
        public string TpAmb { get; set; }
        public string VerAplic { get; set; }
        /// <summary>The protocol's date and time, as yyyy-MM-dd HH:mm:ss.</summary>
        public string DtProtocolo { get; set; }
        public string NumeroProtocolo { get; set; }
        public string DigVal { get; set; }
    }
}
