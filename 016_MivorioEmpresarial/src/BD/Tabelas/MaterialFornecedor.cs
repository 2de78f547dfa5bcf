using LinqToDB.Mapping;

namespace Mivorio.Empresarial.BD.Tabelas
{
    /// <summary>
    /// A product's link to a supplier (TBL_MATERIAIS_FORNECEDOR): the supplier's own code of the product
    /// (CD_MATERIAL_FORNECEDOR, as the supplier's XML names it) and the conversion unit its quantities
    /// come in.
    /// </summary>
    [Table("TBL_MATERIAIS_FORNECEDOR")]
    public class MaterialFornecedor
    {
        [Column("CD_ID"), PrimaryKey, Identity]
        public int CodigoId { get; set; }

        [Column("CD_MATERIAL")]
        public int CodigoMaterial { get; set; }

        [Column("CD_FORNECEDOR")]
        public int CodigoFornecedor { get; set; }

        [Column("CD_MATERIAL_FORNECEDOR")]
        public string CodigoMaterialFornecedor { get; set; }

        [Column("CD_UNIDADE_CONVERSAO")]
        public int? CodigoUnidadeConversao { get; set; }
    }
}
