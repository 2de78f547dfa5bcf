/*
 * Maps TBL_NOTAS_EMITIDAS_PARCELAS with LinqToDB, keyed by CD_LANCAMENTO; as the class is partial,
 * this Table attribute also covers VL_PARCELA declared in
 * PagamentoParcelaOutrasNotas.Membros026.cs.
 */
using LinqToDB.Mapping;
using System;

namespace Mivorio.Empresarial.BD.Tabelas
{
    /// <summary>Instalment of an other note (TBL_NOTAS_EMITIDAS_PARCELAS).</summary>
    [Table("TBL_NOTAS_EMITIDAS_PARCELAS")]
    public partial class PagamentoParcelaOutrasNotas
    {
        [Column("CD_LANCAMENTO"), PrimaryKey]
        public int Codigo { get; set; }

        [Column("DT_VENCIMENTO")]
        public DateTime DataVencimento { get; set; }

        [Column("NR_PARCELA")]
        public int NumeroParcela { get; set; }
    }
}
