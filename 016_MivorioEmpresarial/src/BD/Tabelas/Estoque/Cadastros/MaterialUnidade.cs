/*
 * Maps a unit of measure by its code and abbreviation. The other declarations of this partial
 * class add its description, whole-number flag and conversion factor.
 */
using LinqToDB.Mapping;

namespace Mivorio.Empresarial.BD.Tabelas.Estoque.Cadastros
{
    /// <summary>Unit of measure (TBL_MATERIAIS_UNIDADE).</summary>
    [Table("TBL_MATERIAIS_UNIDADE")]
    public partial class MaterialUnidade
    {
        [Column("CD_UNIDADE"), PrimaryKey]
        public int Codigo { get; set; }

        [Column("DS_ABREVIATURA")]
        public string Abreviatura { get; set; }
    }
}
