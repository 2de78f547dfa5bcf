/*
 * Holds the core columns of the partial LinqToDB mapping of TBL_NOTAS_FATURAMENTO_SERVICOS, the
 * service lines of a sales invoice, which link to it through CodigoLancamento. Each line has a
 * quantity, unit price and total, rate, base and value columns for several taxes, and separate
 * withheld amounts per tax plus discount and other retentions. Only the ISS rate and ISS base are
 * nullable. Another partial declaration adds the additional text printed on the note.
 */
using LinqToDB.Mapping;

namespace Mivorio.Empresarial.BD.Tabelas
{
    /// <summary>Service of a sales invoice (TBL_NOTAS_FATURAMENTO_SERVICOS).</summary>
    [Table("TBL_NOTAS_FATURAMENTO_SERVICOS")]
    public partial class NotaFiscalServico
    {
        [Column("NR_ALIQUOTA_COFINS")]
        public decimal AliquotaCofins { get; set; }

        [Column("NR_ALIQUOTA_CSLL")]
        public decimal AliquotaCsll { get; set; }

        [Column("NR_ALIQUOTA_INSS")]
        public decimal AliquotaInss { get; set; }

        [Column("NR_ALIQUOTA_IRRF")]
        public decimal AliquotaIrrf { get; set; }

        /// <summary>
        /// AliquotaIss and ValorBaseCalculoIss are nullable but ValorIss is not, so a row can hold
        /// ValorIss = 0 beside a null rate and base.
        /// </summary>
        [Column("NR_ALIQUOTA_ISS")]
        public decimal? AliquotaIss { get; set; }

        [Column("NR_ALIQUOTA_PIS")]
        public decimal AliquotaPis { get; set; }

        [Column("CD_CME")]
        public int CodigoCme { get; set; }

        /// <summary>
        /// The key is named CodigoId here, while NotaFiscalItens calls its CD_ITEM_ID column
        /// Codigo.
        /// </summary>
        [Column("CD_ITEM_ID"), PrimaryKey]
        public int CodigoId { get; set; }

        [Column("CD_ITEM")]
        public int CodigoItem { get; set; }

        [Column("CD_LANCAMENTO")]
        public int CodigoLancamento { get; set; }

        [Column("CD_SERVICO")]
        public int CodigoServico { get; set; }

        [Column("DS_CFOP")]
        public string DescricaoCfop { get; set; }

        /// <summary>
        /// This is the same outer-join association on CD_CME as in NotaFiscalItens: it is null when
        /// no nature matches or when the query does not load it.
        /// </summary>
        [Association(ThisKey = nameof(CodigoCme), OtherKey = nameof(NaturezaMaterial.Codigo), CanBeNull = true)]
        public NaturezaMaterial NaturezaMaterial { get; set; }

        [Column("NR_QUANTIDADE")]
        public decimal Quantidade { get; set; }

        [Column("DS_UNIDADE")]
        public string Unidade { get; set; }

        [Column("VL_BASE_CALCULO_ISS")]
        public decimal? ValorBaseCalculoIss { get; set; }

        [Column("VL_BASE_COFINS")]
        public decimal ValorBaseCofins { get; set; }

        [Column("VL_BASE_CSLL")]
        public decimal ValorBaseCsll { get; set; }

        [Column("VL_BASE_INSS")]
        public decimal ValorBaseInss { get; set; }

        [Column("VL_BASE_IRRF")]
        public decimal ValorBaseIrrf { get; set; }

        [Column("VL_BASE_PIS")]
        public decimal ValorBasePis { get; set; }

        [Column("VL_COFINS")]
        public decimal ValorCofins { get; set; }

        [Column("VL_COFINS_RETIDO")]
        public decimal ValorCofinsRetido { get; set; }

        [Column("VL_CSLL_RETIDO")]
        public decimal ValorCsllRetido { get; set; }

        [Column("VL_DESCONTO")]
        public decimal ValorDesconto { get; set; }

        [Column("VL_DESCONTO_ITEM")]
        public decimal ValorDescontoItem { get; set; }

        /// <summary>
        /// VL_DESCONTO_RETENCOES and VL_OUTRAS_RETENCOES are stored apart from the per-tax withheld
        /// values, and this mapping does not total any of them.
        /// </summary>
        [Column("VL_DESCONTO_RETENCOES")]
        public decimal ValorDescontoRetencoes { get; set; }

        [Column("VL_INSS_RETIDO")]
        public decimal ValorInssRetido { get; set; }

        [Column("VL_IRRF_RETIDO")]
        public decimal ValorIrrfRetido { get; set; }

        [Column("VL_ISS")]
        public decimal ValorIss { get; set; }

        [Column("VL_ISS_RETIDO")]
        public decimal ValorIssRetido { get; set; }

        [Column("VL_OUTRAS_RETENCOES")]
        public decimal ValorOutrasRetencoes { get; set; }

        [Column("VL_PIS")]
        public decimal ValorPis { get; set; }

        /// <summary>
        /// The combined PIS/COFINS/CSLL withheld value is its own column beside ValorPisRetido,
        /// ValorCofinsRetido and ValorCsllRetido, and it is not computed from them here.
        /// </summary>
        [Column("VL_PIS_COFINS_CSLL_RETIDO")]
        public decimal ValorPisCofinsCsllRetido { get; set; }

        [Column("VL_PIS_RETIDO")]
        public decimal ValorPisRetido { get; set; }

        /// <summary>
        /// ValorTotal is stored and not derived here from Quantidade times ValorUnitario.
        /// </summary>
        [Column("VL_TOTAL")]
        public decimal ValorTotal { get; set; }

        [Column("VL_UNITARIO")]
        public decimal ValorUnitario { get; set; }
    }
}
