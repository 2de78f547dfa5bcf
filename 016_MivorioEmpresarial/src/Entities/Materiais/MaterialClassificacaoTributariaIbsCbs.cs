using LinqToDB.Mapping;

namespace Mivorio.Empresarial.Entities.Materiais
{
    /// <summary>
    /// An IBS/CBS tax classification of a material (TBL_MATERIAIS_CLASSIFICACAO_TRIBUTARIA_IBS_CBS): the id of the
    /// TBL_CLASSIFICACAO_TRIBUTARIA_CST_IBS_CBS row, and whether it is the material's default one (X_PADRAO).
    /// </summary>
    [Table("TBL_MATERIAIS_CLASSIFICACAO_TRIBUTARIA_IBS_CBS")]
    public class MaterialClassificacaoTributariaIbsCbs
    {
        [Column("CD_MATERIAL"), PrimaryKey(1)]
        public int CodigoMaterial { get; set; }

        [Column("CD_CLASSIFICACAO_TRIBUTARIA_IBS_CBS"), PrimaryKey(2)]
        public int CodigoClassificacaoTributariaIbsCbs { get; set; }

        [Column("X_PADRAO")]
        public bool IsPadrao { get; set; }
    }
}
