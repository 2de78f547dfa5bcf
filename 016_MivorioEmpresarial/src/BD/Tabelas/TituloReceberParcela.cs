/*
 * Maps an instalment's due date, number and amount; NumeroParcela and the Mercos part's
 * CD_LANCAMENTO together form the composite key.
 */
using LinqToDB.Mapping;
using System;

namespace Mivorio.Empresarial.BD.Tabelas
{
    /// <summary>Receivable instalment (TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS).</summary>
    [Table("TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS")]
    public partial class TituloReceberParcela
    {
        [Column("DT_VENCIMENTO")]
        public DateTime DataVencimento { get; set; }

        /// <summary>
        /// Numbers the instalment within one receivable.
        /// </summary>
        [Column("NR_PARCELA"), PrimaryKey]
        public int NumeroParcela { get; set; }

        [Column("VL_VALOR")]
        public decimal Valor { get; set; }
    }
}
