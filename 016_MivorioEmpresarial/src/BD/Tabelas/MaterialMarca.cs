using LinqToDB.Mapping;

namespace Mivorio.Empresarial.BD.Tabelas
{
    /// <summary>A material brand (TBL_MATERIAIS_MARCA), as the promotion screen looks it up.</summary>
    [Table("TBL_MATERIAIS_MARCA")]
    public class MaterialMarca
    {
        [Column("CD_MARCA"), PrimaryKey]
        public int Codigo { get; set; }

        [Column("DS_MARCA")]
        public string Descricao { get; set; }
    }
}
