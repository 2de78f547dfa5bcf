using LinqToDB.Mapping;

namespace Mivorio.Empresarial.Entities.Estoque.Cadastros
{
    /// <summary>An NCM of the product register (TBL_MATERIAIS_NCM), as frm_Materiais_NCM hands it to the TPN register.</summary>
    [Table("TBL_MATERIAIS_NCM")]
    public class MaterialNcm
    {
        [Column("CD_NCM"), PrimaryKey]
        public int Codigo { get; set; }

        [Column("DS_NCM")]
        public string DescricaoNcm { get; set; }

        [Column("NR_NCM")]
        public string NumeroNcm { get; set; }
    }
}
