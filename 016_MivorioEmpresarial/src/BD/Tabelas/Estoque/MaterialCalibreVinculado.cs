using LinqToDB.Mapping;

namespace Mivorio.Empresarial.BD.Tabelas.Estoque
{
    /// <summary>A further calibre a product (weapon or ammunition) takes (TBL_ARMAMENTO_CALIBRES_VINCULADOS).</summary>
    [Table("TBL_ARMAMENTO_CALIBRES_VINCULADOS")]
    public class MaterialCalibreVinculado
    {
        [Column("CD_ID"), PrimaryKey, Identity]
        public int Codigo { get; set; }

        [Column("CD_MATERIAL")]
        public int CodigoMaterial { get; set; }

        [Column("CD_CALIBRE")]
        public int CodigoCalibre { get; set; }
    }
}
