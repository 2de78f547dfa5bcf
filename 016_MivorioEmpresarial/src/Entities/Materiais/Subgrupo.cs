using LinqToDB.Mapping;

namespace Mivorio.Empresarial.Entities.Materiais
{
    /// <summary>A product subgroup (TBL_MATERIAIS_SUBGRUPO), as the subgroup screen hands it to its default lot and warehouse screens.</summary>
    [Table("TBL_MATERIAIS_SUBGRUPO")]
    public class Subgrupo
    {
        [Column("CD_SUBGRUPO"), PrimaryKey]
        public int CodigoSubgrupo { get; set; }

        [Column("DS_SUBGRUPO")]
        public string Descricao { get; set; }
    }
}
