using LinqToDB.Mapping;

namespace Mivorio.Empresarial.Entities.Contabilidade
{
    /// <summary>IBS/CBS tax classification (TBL_CLASSIFICACAO_TRIBUTARIA_CST_IBS_CBS).</summary>
    [Table("TBL_CLASSIFICACAO_TRIBUTARIA_CST_IBS_CBS")]
    public class ClassificacaoTributaria
    {
        [Column("CD_ID"), PrimaryKey]
        public int Codigo { get; set; }

        [Column("CD_CST_IBS_CBS")]
        public string CodigoCstIbsCbs { get; set; }

        [Column("CD_CLASSIFICACAO_TRIBUTARIA")]
        public string CodigoClassificacaoTributaria { get; set; }

        [Column("NR_ALIQUOTA_IBS")]
        public decimal AliquotaIbs { get; set; }

        [Column("NR_ALIQUOTA_CBS")]
        public decimal AliquotaCbs { get; set; }

        /// <summary>The classification grants a presumed IBS/CBS credit.</summary>
        [Column("X_CREDITO_PRESUMIDO_IBS_CBS")]
        public bool XCreditoPresumido { get; set; }
    }
}
