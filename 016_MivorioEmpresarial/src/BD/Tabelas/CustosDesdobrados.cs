/*
 * Maps the cost centre split lines of an entry. The Alias026 and Membros026 parts add a
 * query-usable alias for the entry code and the management account.
 */
using LinqToDB.Mapping;

namespace Mivorio.Empresarial.BD.Tabelas
{
    /// <summary>Cost centre split of an entry (TBL_CUSTOS_DESDOBRADOS).</summary>
    [Table("TBL_CUSTOS_DESDOBRADOS")]
    public partial class CustosDesdobrados
    {
        /// <summary>
        /// A long key. CodigoLancamento in the Alias026 part reads and writes this same property.
        /// </summary>
        [Column("CD_LANCAMENTO"), PrimaryKey]
        public long Codigo { get; set; }

        [Column("CD_CENTRO_CUSTO")]
        public int CodigoCentroCusto { get; set; }

        [Column("CD_ORIGEM")]
        public int CodigoOrigem { get; set; }

        [Column("NR_PARCELA")]
        public int NumeroParcela { get; set; }

        [Column("NR_PERCENTUAL")]
        public decimal NumeroPercentual { get; set; }

        [Column("VL_CUSTO")]
        public decimal ValorCusto { get; set; }
    }
}
