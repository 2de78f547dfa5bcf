/*
 * Gathers the input for building one CTE to transmit: identification and complementary data, the
 * parties involved, the service value and taxes, and the blocks for each CTE type. TCTeXml reads
 * Identificacao and Emitente from it when it builds the XML header and issuer sections.
 */
using System.Collections.Generic;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._CTE.Resources.Enums;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._CTE.Resources.Class.Outros;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._CTE.Resources.Class.Envolvidos;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._CTE.Resources.Class.Informacoes;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._CTE.Resources.Imposto;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._CTE.Resources.Class
{
    public class CTETransmitir
    {
        public Identificacao Identificacao { get; set; }
        public DadosComplementares DadosComplementares { get; set; }

        public Emitente Emitente { get; set; }
        public Remetente Remetente { get; set; }
        public Expedidor Expedidor { get; set; }
        public Recebedor Recebedor { get; set; }
        public Destinatario Destinatario { get; set; }

        public ValorPrestacao ValorPrestacaoServico { get; set; }
        public Impostos Impostos { get; set; }
        /// <summary>
        /// Holds the block for a normal CTE; the complemented and annulment variants follow on the
        /// next two properties.
        /// </summary>
        public InformacoesCTeNormal CteNormal { get; set; }
        public InformacoesCTEComplementado CteComplementado { get; set; }
        public InformacoesCTEAnulacao CteAnulacao { get; set; }

        public List<AutorizadosCTe> AutorizadosCTe { get; set; }
    }
}
