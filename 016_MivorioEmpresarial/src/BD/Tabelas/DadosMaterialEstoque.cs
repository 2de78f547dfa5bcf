/*
 * Maps an item's available stock in a branch. The mapping's only key is CD_MATERIAL, and the
 * branch is a plain column.
 */
using LinqToDB.Mapping;

namespace Mivorio.Empresarial.BD.Tabelas
{
    /// <summary>Stock of an item in a branch (TBL_MATERIAIS_ESTOQUE).</summary>
    [Table("TBL_MATERIAIS_ESTOQUE")]
    public partial class DadosMaterialEstoque
    {
        [Column("CD_FILIAL")]
        public int CodigoFilial { get; set; }

        [Column("CD_MATERIAL"), PrimaryKey]
        public int CodigoMaterial { get; set; }

        [Column("NR_ESTOQUE_DISPONIVEL")]
        public decimal NumeroEstoqueDisponivel { get; set; }
    }
}
