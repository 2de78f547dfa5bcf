/*
 * Maps one sales-invoice instalment row for LinqToDB: its due date, number and value.
 */
using LinqToDB.Mapping;
using System;

namespace Mivorio.Empresarial.BD.Tabelas
{
    /// <summary>Instalment of a sales invoice (TBL_NOTAS_FATURAMENTO_PARCELAS).</summary>
    [Table("TBL_NOTAS_FATURAMENTO_PARCELAS")]
    public partial class NotaFiscalParcela
    {
        /// <summary>
        /// No member carries PrimaryKey, so LinqToDB treats CodigoLancamento and NumeroParcela as
        /// plain columns.
        /// </summary>
        [Column("CD_LANCAMENTO")]
        public int CodigoLancamento { get; set; }

        [Column("DT_VENCIMENTO")]
        public DateTime DataVencimento { get; set; }

        [Column("NR_PARCELA")]
        public int NumeroParcela { get; set; }

        [Column("VL_PARCELA")]
        public decimal ValorParcela { get; set; }
    }
}
