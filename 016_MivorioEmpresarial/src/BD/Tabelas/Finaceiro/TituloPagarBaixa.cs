/*
 * Maps a settlement of a payable's instalment in TBL_FINANCEIRO_TITULOS_APAGAR_BAIXAS: the payment
 * date, the paid value, and the discount, interest and fine.
 */
using LinqToDB.Mapping;
using System;

namespace Mivorio.Empresarial.BD.Tabelas.Finaceiro
{
    /// <summary>Payable settlement (TBL_FINANCEIRO_TITULOS_APAGAR_BAIXAS).</summary>
    [Table("TBL_FINANCEIRO_TITULOS_APAGAR_BAIXAS")]
    public partial class TituloPagarBaixa
    {
        /// <summary>
        /// Holds the payable's launch code, the key column of TituloPagar; no key is mapped in this
        /// class.
        /// </summary>
        [Column("CD_LANCAMENTO")]
        public int CodigoLancamento { get; set; }

        [Column("DT_PAGAMENTO")]
        public DateTime DataPagamento { get; set; }

        [Column("NR_PARCELA")]
        public int NumeroParcela { get; set; }

        [Column("VL_DESCONTO")]
        public decimal ValorDesconto { get; set; }

        [Column("VL_JUROS")]
        public decimal ValorJuros { get; set; }

        [Column("VL_MULTA")]
        public decimal ValorMulta { get; set; }

        /// <summary>
        /// Stored apart from the discount, interest and fine.
        /// </summary>
        [Column("VL_PAGAMENTO")]
        public decimal ValorPagamento { get; set; }
    }
}
