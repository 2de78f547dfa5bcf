using LinqToDB.Mapping;

namespace Mivorio.Empresarial.BD.Tabelas
{
    /// <summary>The product's tax and margin columns 026's entry and nature screens read (its own SQL on TBL_MATERIAIS).</summary>
    public partial class Material
    {
        [Column("AL_ICMS_DENTRO_UF")]
        public decimal AliquotaIcmsDentroUf { get; set; }

        [Column("CD_GRADE_TRIBUTARIA")]
        public int? CodigoGradeTributaria { get; set; }

        [Column("NR_PERCENTUAL_RED_ICMS")]
        public decimal? PercentualReducaoIcms { get; set; }

        [Column("NR_LUCRO_ESTIMADO")]
        public decimal? LucroEstimado { get; set; }

        [Column("NR_LUCRO_MINIMO_ESTIMADO")]
        public decimal? LucroMinimoEstimado { get; set; }
    }
}

namespace Mivorio.Empresarial.BD.Tabelas
{
    /// <summary>
    /// The product's bar code, expense account, firearm control and the foreign-trade data of a service
    /// (frm_Servicos: NR_TIPO_MOVIMENTACAO_BENS, NR_CATEGORIA_SERVICO, NR_TIPO_OBJETO) that 026 reads.
    /// </summary>
    public partial class Material
    {
        [Column("CD_CODBARRA")]
        public string CodigoCodigoBarra { get; set; }

        [Column("CD_CONTA_CONTABIL_DESPESA")]
        public int? CodigoContaContabilDespesa { get; set; }

        /// <summary>The firearm control of the product (TBL_MATERIAIS.CD_CONTROLE_ARMAMENTO; 0 or empty: none).</summary>
        [Column("CD_CONTROLE_ARMAMENTO")]
        public int CodigoControleArmamento { get; set; }

        [Column("NR_TIPO_MOVIMENTACAO_BENS")]
        public int NumeroTipoMovimentacaoBens { get; set; }

        [Column("NR_CATEGORIA_SERVICO")]
        public int NumeroCategoriaServico { get; set; }

        [Column("NR_TIPO_OBJETO")]
        public int NumeroTipoObjeto { get; set; }
    }
}
