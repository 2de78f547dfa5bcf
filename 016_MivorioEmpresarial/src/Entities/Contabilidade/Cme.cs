using LinqToDB.Mapping;

namespace Mivorio.Empresarial.Entities.Contabilidade
{
    /// <summary>Operation nature (TBL_CME) and its IBS/CBS classification.</summary>
    [Table("TBL_CME")]
    public class Cme
    {
        [Column("CD_CME"), PrimaryKey]
        public int Codigo { get; set; }

        [Column("DS_CME")]
        public string Descricao { get; set; }

        [Column("CD_CLASSIFICACAO_TRIBUTARIA_IBS_CBS")]
        public int? CodigoClassificacaoTributariaIbsCbs { get; set; }

        /// <summary>The nature moves stock.</summary>
        [Column("X_ESTOQUE")]
        public bool Estoque { get; set; }

        /// <summary>The ICMS tax situation of the nature (DS_SITTRIBUTARIA).</summary>
        [Column("DS_SITTRIBUTARIA")]
        public string DescricaoSituacaoTributaria { get; set; }

        /// <summary>The formula of the item's operation cost.</summary>
        [Column("DS_REGRA_CUSTO_OPERACAO")]
        public string DescricaoRegraCustoOperacao { get; set; }

        /// <summary>The nature grants a presumed IBS/CBS credit.</summary>
        [Column("X_CREDITO_PRESUMIDO_IBS_CBS")]
        public bool XCreditoPresumido { get; set; }

        /// <summary>The products' total enters the NF-e total.</summary>
        [Column("X_TOTAL_PRODUTO_NFE")]
        public bool TotalProdutoNfe { get; set; }

        /// <summary>The own ICMS is deducted from the ICMS ST value (X_DEDUZIR_ICMS_NORMAL_VALOR_ICMS_ST).</summary>
        [Column("X_DEDUZIR_ICMS_NORMAL_VALOR_ICMS_ST")]
        public bool DeduzirIcms { get; set; }
    }
}
