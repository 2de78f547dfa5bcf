using LinqToDB.Mapping;

namespace Mivorio.Empresarial.BD.Tabelas
{
    /// <summary>The cost ledger's columns 026 filters and orders by (its own SQL on TBL_MATERIAIS_KARDEX_CUSTO).</summary>
    public partial class MaterialKardexCusto
    {
        [Column("CD_LANCAMENTO")]
        public int? CodigoLancamento { get; set; }

        [Column("CD_ORIGEM")]
        public int? CodigoOrigem { get; set; }

        [Column("CD_CONTADOR")]
        public int? CodigoContador { get; set; }
    }
}
