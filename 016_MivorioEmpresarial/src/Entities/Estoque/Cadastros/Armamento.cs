using LinqToDB.Mapping;

namespace Mivorio.Empresarial.Entities.Estoque.Cadastros
{
    /// <summary>A firearm registration (TBL_ARMAMENTO) of a product; a product has at most one.</summary>
    [Table("TBL_ARMAMENTO")]
    public class Armamento
    {
        [Column("CD_CODIGO"), PrimaryKey, Identity]
        public int Codigo { get; set; }

        [Column("CD_PRODUTO")]
        public int CodigoProduto { get; set; }
    }
}
