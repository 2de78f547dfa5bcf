/*
 * Maps one purchase-invoice instalment row for LinqToDB: its due date, number and value.
 */
using LinqToDB.Mapping;
using System;

namespace Mivorio.Empresarial.BD.Tabelas
{
    /// <summary>Instalment of a purchase invoice (TBL_COMPRAS_NOTAFISCAL_ENTRADA_PARCELAS).</summary>
    [Table("TBL_COMPRAS_NOTAFISCAL_ENTRADA_PARCELAS")]
    public partial class NotaCompraParcela
    {
        /// <summary>
        /// The CodigoEntrada property maps column CD_LANCAMENTO, and the partial Codigo property
        /// aliases it inside queries.
        /// </summary>
        [Column("CD_LANCAMENTO")]
        public int CodigoEntrada { get; set; }

        [Column("DT_VENCIMENTO")]
        public DateTime DataVencimento { get; set; }

        [Column("NR_PARCELA")]
        public int NumeroParcela { get; set; }

        [Column("VL_PARCELA")]
        public decimal ValorParcela { get; set; }
    }
}
