using LinqToDB.Mapping;

namespace Mivorio.Empresarial.BD.Tabelas
{
    /// <summary>The instalment columns 026's screens read (its own SQL on TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS).</summary>
    public partial class TituloReceberParcela
    {
        /// <summary>The instalment's own identifier (CD_ID), by which the slip reports pick instalments.</summary>
        [Column("CD_ID")]
        public int Codigo { get; set; }

        /// <summary>The bank-slip agreement the instalment is charged through.</summary>
        [Column("CD_CONVENIO")]
        public int? Convenio { get; set; }

        /// <summary>The cash-register opening the instalment was received in.</summary>
        [Column("CD_CAIXA")]
        public int? CodigoCaixa { get; set; }

        /// <summary>The receivable whose grouped slip took this instalment, if any.</summary>
        [Column("CD_LANCAMENTO_AGRUPADO")]
        public int? CodigoLancamentoAgrupado { get; set; }

        [Column("VL_SALDO")]
        public decimal ValorSaldo { get; set; }
    }
}
