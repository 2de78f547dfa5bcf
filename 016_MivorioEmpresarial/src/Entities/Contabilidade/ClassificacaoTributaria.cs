using LinqToDB.Mapping;

namespace Mivorio.Empresarial.Entities.Contabilidade
{
    /// <summary>IBS/CBS tax classification (TBL_CLASSIFICACAO_TRIBUTARIA_CST_IBS_CBS).</summary>
    [Table("TBL_CLASSIFICACAO_TRIBUTARIA_CST_IBS_CBS")]
    public class ClassificacaoTributaria
    {
        [Column("CD_ID"), PrimaryKey]
        public int Codigo { get; set; }

        /// <summary>The row's id (<see cref="Codigo"/>, CD_ID) under the name the nature screen filters by; usable in queries.</summary>
        [LinqToDB.ExpressionMethod(nameof(CodigoIdExpressao))]
        public int CodigoId { get => Codigo; set => Codigo = value; }

        private static System.Linq.Expressions.Expression<System.Func<ClassificacaoTributaria, int>> CodigoIdExpressao() => x => x.Codigo;

        [Column("CD_CST_IBS_CBS")]
        public string CodigoCstIbsCbs { get; set; }

        [Column("DS_CST_IBS_CBS")]
        public string DescricaoCstIbsCbs { get; set; }

        [Column("CD_CLASSIFICACAO_TRIBUTARIA")]
        public string CodigoClassificacaoTributaria { get; set; }

        [Column("DS_CLASSIFICACAO_TRIBUTARIA")]
        public string DescricaoClassificacaoTributaria { get; set; }

        [Column("NR_ALIQUOTA_IBS")]
        public decimal AliquotaIbs { get; set; }

        [Column("NR_ALIQUOTA_CBS")]
        public decimal AliquotaCbs { get; set; }

        /// <summary>The classification grants a presumed IBS/CBS credit.</summary>
        [Column("X_CREDITO_PRESUMIDO_IBS_CBS")]
        public bool XCreditoPresumido { get; set; }

        /// <summary>The classification reverses the credit taken (X_ESTORNO_CREDITO).</summary>
        [Column("X_ESTORNO_CREDITO")]
        public bool BoolEstornoCredito { get; set; }
    }
}
