using LinqToDB.Mapping;

namespace Mivorio.Empresarial.Entities.Empresa
{
    /// <summary>
    /// Markup settings of a branch (TBL_EMPRESAS_FILIAIS_CONFIGURACOES_MARKUP, kept by
    /// frm_Filial_Configuracoes_Markup), as the purchase note reprices its items with them.
    /// </summary>
    [Table("TBL_EMPRESAS_FILIAIS_CONFIGURACOES_MARKUP")]
    public class ConfiguracoesMarkup
    {
        [Column("CD_ID"), PrimaryKey, Identity]
        public int Codigo { get; set; }

        [Column("CD_EMPRESA")]
        public int CodigoEmpresa { get; set; }

        [Column("CD_FILIAL")]
        public int CodigoFilial { get; set; }

        [Column("DS_REGRA_MARKUP")]
        public string RegraMarkup { get; set; }

        [Column("DS_REGRA_MARKUP_MINIMO")]
        public string RegraMarkupMinimo { get; set; }

        [Column("DS_REGRA_MARKUP_TABELA_PRECO")]
        public string RegraMarkupTabelaPreco { get; set; }

        [Column("DS_REGRA_MARKUP_TABELA_PRECO_MINIMO")]
        public string RegraMarkupTabelaPrecoMinimo { get; set; }

        /// <summary>The new cost also becomes the operation cost.</summary>
        [Column("X_ATUALIZA_CUSTO_PARA_CUSTO_OPERACAO")]
        public bool AtualizaCustoParaCustoOperacao { get; set; }

        /// <summary>The price tables are repriced by the markup rule.</summary>
        [Column("X_ATUALIZA_TABELA_PRECO")]
        public bool AtualizaTabelaPreco { get; set; }

        /// <summary>The cost in the price tables is updated too.</summary>
        [Column("X_CUSTO_ATUALIZA_TABELA_PRECO")]
        public bool AtualizaCustoTabelaPreco { get; set; }

        [Column("NR_FORMA_CALCULO")]
        public Enum.FormaCalculoMarkup FormaCalculo { get; set; }

        /// <summary>ICMS enters the markup.</summary>
        [Column("X_ICMS")]
        public bool UtilizaIcms { get; set; }

        /// <summary>PIS and COFINS enter the markup.</summary>
        [Column("X_PIS_COFINS")]
        public bool UtilizaPisCofins { get; set; }

        [Column("NR_PR_DESPESAS_FIXAS")]
        public decimal PercentualDespesasFixas { get; set; }

        [Column("NR_LUCRO_ESTIMADO")]
        public decimal LucroEstimado { get; set; }

        [Column("NR_LUCRO_MINIMO_ESTIMADO")]
        public decimal LucroMinimoEstimado { get; set; }

        /// <summary>How the markup value is rounded (Procedures.Arredonda_Valor's command: 0 none ... 4 whole value).</summary>
        [Column("NR_ARREDONDAMENTO_MARKUP")]
        public int ArredondamentoMarkup { get; set; }
    }
}
