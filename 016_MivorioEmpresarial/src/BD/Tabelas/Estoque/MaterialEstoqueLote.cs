using LinqToDB.Mapping;

namespace Mivorio.Empresarial.BD.Tabelas.Estoque
{
    /// <summary>Stock of a material in a lot (TBL_MATERIAIS_ESTOQUE_LOTES); also the share of a quantity a lot takes.</summary>
    [Table("TBL_MATERIAIS_ESTOQUE_LOTES")]
    public class MaterialEstoqueLote
    {
        [Column("CD_MATERIAL")]
        public int CodigoMaterial { get; set; }

        [Column("CD_LOTE")]
        public int CodigoLote { get; set; }

        [Column("NR_ESTOQUE")]
        public decimal NumeroEstoque { get; set; }
    }
}
