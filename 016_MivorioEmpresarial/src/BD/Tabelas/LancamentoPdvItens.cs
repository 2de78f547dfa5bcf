/*
 * Maps one line of a PDV sale: the material, description, unit, quantity, unit and total values,
 * line discount, CFOP and tax situation. For each of COFINS, ICMS, ICMS substitution, IPI, ISS and
 * PIS it holds a rate, a base and a value. Lines join their sale through CD_PDV and carry their
 * position within it in NR_SEQUENCIA_ITEM.
 */
using LinqToDB.Mapping;

namespace Mivorio.Empresarial.BD.Tabelas
{
    /// <summary>Item of a PDV sale (TBL_PDV_ITENS).</summary>
    [Table("TBL_PDV_ITENS")]
    public partial class LancamentoPdvItens
    {
        /// <summary>
        /// CD_ITEM_ID is the only key, so a line is addressed by its own id and not by sale and
        /// sequence.
        /// </summary>
        [Column("CD_ITEM_ID"), PrimaryKey]
        public int Codigo { get; set; }

        /// <summary>
        /// Each of the six taxes has three non-null decimal columns: an NR_ALIQUOTA_ rate, a
        /// VL_BASE_ base and a VL_ value.
        /// </summary>
        [Column("NR_ALIQUOTA_COFINS")]
        public decimal AliquotaCofins { get; set; }

        [Column("NR_ALIQUOTA_ICMS")]
        public decimal AliquotaIcms { get; set; }

        [Column("NR_ALIQUOTA_ICMS_SUBSTITUICAO")]
        public decimal AliquotaIcmsSubstituicao { get; set; }

        [Column("NR_ALIQUOTA_IPI")]
        public decimal AliquotaIpi { get; set; }

        [Column("NR_ALIQUOTA_ISS")]
        public decimal AliquotaIss { get; set; }

        [Column("NR_ALIQUOTA_PIS")]
        public decimal AliquotaPis { get; set; }

        [Column("CD_CME")]
        public int CodigoCme { get; set; }

        [Column("CD_MATERIAL")]
        public int CodigoMaterial { get; set; }

        /// <summary>
        /// Points to LancamentoPdv.CodigoPdv.
        /// </summary>
        [Column("CD_PDV")]
        public int CodigoPdv { get; set; }

        /// <summary>
        /// Held as text.
        /// </summary>
        [Column("DS_CFOP")]
        public string DescricaoCfop { get; set; }

        [Column("DS_MATERIAL")]
        public string DescricaoMaterial { get; set; }

        [Column("DS_SITUACAO_TRIBUTARIA")]
        public string DescricaoSituacaoTributaria { get; set; }

        [Column("DS_UNIDADE")]
        public string DescricaoUnidade { get; set; }

        /// <summary>
        /// Decimal, so a fractional quantity such as 1.5 is kept.
        /// </summary>
        [Column("NR_QUANTIDADE")]
        public decimal NumeroQuantidade { get; set; }

        /// <summary>
        /// Position of the line within its sale, kept apart from the key.
        /// </summary>
        [Column("NR_SEQUENCIA_ITEM")]
        public int SequenciaItem { get; set; }

        [Column("X_SERVICO")]
        public bool Servico { get; set; }

        /// <summary>
        /// Stored bases, not derived here from the value and the rate.
        /// </summary>
        [Column("VL_BASE_COFINS")]
        public decimal ValorBaseCofins { get; set; }

        [Column("VL_BASE_ICMS")]
        public decimal ValorBaseIcms { get; set; }

        [Column("VL_BASE_ICMS_SUBSTITUICAO")]
        public decimal ValorBaseIcmsSubstituicao { get; set; }

        [Column("VL_BASE_IPI")]
        public decimal ValorBaseIpi { get; set; }

        [Column("VL_BASE_ISS")]
        public decimal ValorBaseIss { get; set; }

        [Column("VL_BASE_PIS")]
        public decimal ValorBasePis { get; set; }

        [Column("VL_COFINS")]
        public decimal ValorCofins { get; set; }

        /// <summary>
        /// Per-line discount, separate from the header's ValorDesconto.
        /// </summary>
        [Column("VL_DESCONTO_ITEM")]
        public decimal ValorDescontoItem { get; set; }

        [Column("VL_ICMS")]
        public decimal ValorIcms { get; set; }

        [Column("VL_ICMS_SUBSTITUICAO")]
        public decimal ValorIcmsSubstituicao { get; set; }

        [Column("VL_IPI")]
        public decimal ValorIpi { get; set; }

        [Column("VL_ISS")]
        public decimal ValorIss { get; set; }

        [Column("VL_PIS")]
        public decimal ValorPis { get; set; }

        /// <summary>
        /// VL_TOTAL and VL_UNITARIO are stored separately, and nothing in this class derives one
        /// from the other.
        /// </summary>
        [Column("VL_TOTAL")]
        public decimal ValorTotal { get; set; }

        [Column("VL_UNITARIO")]
        public decimal ValorUnitario { get; set; }
    }
}
