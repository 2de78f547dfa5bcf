using System;
using LinqToDB.Mapping;

namespace Mivorio.Empresarial.BD.Tabelas
{
    /// <summary>Sales invoice (TBL_NOTAS_FATURAMENTO): the XML and, filled by FaturamentoServicoBusca, the rows that link it to the sales-force service.</summary>
    public partial class NotaFiscal
    {
        [Column("BL_XML")]
        public byte[] Xml { get; set; }

        [Column("DT_PROTOCOLO_NFE_CANCELAMENTO")]
        public DateTime? DataProtocoloNfeCancelamento { get; set; }

        [NotColumn]
        public Faturamento.NotasFiscaisDanfe NotasFiscaisDanfe { get; set; }

        [NotColumn]
        public Faturamento.NotasFiscaisIntegracoesApi NotasFiscaisIntegracoesApi { get; set; }

        [NotColumn]
        public MercosMobile.EntidadeIntegracaoApi EntidadeIntegracaoApi { get; set; }

        [NotColumn]
        public MercosMobile.PedidoBaixadoMercos PedidoMercos { get; set; }
        /// <summary>The invoice's series (CD_SERIE).</summary>
        [NotColumn]
        public int CodigoSerieNotaFiscal => CodigoSerie;
    }
}
