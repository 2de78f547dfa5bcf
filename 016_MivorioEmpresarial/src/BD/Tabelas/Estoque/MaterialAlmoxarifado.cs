/*
 * Maps a warehouse by its code, with its description and the company and branch it belongs to.
 */
using LinqToDB.Mapping;

namespace Mivorio.Empresarial.BD.Tabelas.Estoque
{
    /// <summary>A warehouse of a company's branch (TBL_MATERIAIS_ALMOXARIFADO).</summary>
    [Table("TBL_MATERIAIS_ALMOXARIFADO")]
    public class MaterialAlmoxarifado
    {
        [Column("CD_ALMOXARIFADO"), PrimaryKey]
        public int Codigo { get; set; }

        [Column("DS_ALMOXARIFADO")]
        public string DescricaoAlmoxarifado { get; set; }

        /// <summary>
        /// Both codes are nullable, so a warehouse row may lack a company or a branch, and filters
        /// on them must allow for null.
        /// </summary>
        [Column("CD_EMPRESA")]
        public int? CodigoEmpresa { get; set; }

        [Column("CD_FILIAL")]
        public int? CodigoFilial { get; set; }
    }
}
