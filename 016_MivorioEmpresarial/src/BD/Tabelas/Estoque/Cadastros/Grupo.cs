/*
 * Maps an item group row for LinqToDB: its key and the tax group code linked to the group.
 */
using LinqToDB.Mapping;

namespace Mivorio.Empresarial.BD.Tabelas.Estoque.Cadastros
{
    /// <summary>Item group (TBL_MATERIAIS_GRUPO).</summary>
    [Table("TBL_MATERIAIS_GRUPO")]
    public partial class Grupo
    {
        [Column("CD_GRUPO"), PrimaryKey]
        public int Codigo { get; set; }

        [Column("CD_GRUPO_MIVORIO_TRIBUTARIO")]
        public int CodigoGrupoMivorioTributario { get; set; }
    }
}
