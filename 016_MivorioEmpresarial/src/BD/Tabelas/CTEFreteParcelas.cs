/*
 * Maps one instalment of a freight bill: CodigoConhecimento holds the bill's CD_LANCAMENTO, the
 * column that is the key of TBL_TRANSPORTES_CONHECIMENTO_FRETE, and NumeroParcela numbers the
 * bill's instalments.
 */
using LinqToDB.Mapping;
using System;

namespace Mivorio.Empresarial.BD.Tabelas
{
    /// <summary>Instalment of a freight bill (TBL_TRANSPORTES_CONHECIMENTO_FRETE_PARCELAS).</summary>
    [Table("TBL_TRANSPORTES_CONHECIMENTO_FRETE_PARCELAS")]
    public partial class CTEFreteParcelas
    {
        [Column("CD_LANCAMENTO")]
        public int CodigoConhecimento { get; set; }

        [Column("DT_VENCIMENTO")]
        public DateTime DataVencimento { get; set; }

        [Column("NR_PARCELA")]
        public int NumeroParcela { get; set; }

        [Column("VL_PARCELA")]
        public decimal ValorParcela { get; set; }
    }
}
