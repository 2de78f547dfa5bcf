using LinqToDB.Mapping;

namespace Mivorio.Empresarial.BD.Tabelas.Armamento
{
    /// <summary>A firearm registration (TBL_ARMAMENTO) of a product; a product has at most one.</summary>
    [Table("TBL_ARMAMENTO")]
    public class Armamento
    {
        [Column("CD_CODIGO"), PrimaryKey, Identity]
        public int Codigo { get; set; }

        [Column("CD_PRODUTO")]
        public int CodigoProduto { get; set; }

        /// <summary>The weapon's calibre (TBL_CALIBRES_ARMAMENTOS).</summary>
        [Column("CD_CALIBRE")]
        public int? CodigoCalibre { get; set; }
    }

    /// <summary>A firearm calibre (TBL_CALIBRES_ARMAMENTOS, frmCalibreArmamentos).</summary>
    [Table("TBL_CALIBRES_ARMAMENTOS")]
    public class CalibreArmamento
    {
        [Column("CD_CODIGO"), PrimaryKey, Identity]
        public int Codigo { get; set; }

        [Column("DS_DESCRICAO")]
        public string Descricao { get; set; }
    }
}
