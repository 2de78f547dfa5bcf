/*
 * Maps each item of a purchase invoice (TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS) for LinqToDB: item,
 * quantity, unit and prices, CFOP, tax situation codes, and for each tax its rate, base and value,
 * covering ICMS, ICMS-ST, FCP, IPI, PIS, COFINS, Funrural and the nullable CBS, IBS and selective
 * tax fields. CD_LANCAMENTO ties an item to its NotaCompra, and CD_CME reaches its
 * NaturezaMaterial through an association.
 */
using LinqToDB.Mapping;
using System;

namespace Mivorio.Empresarial.BD.Tabelas
{
    /// <summary>Item of a purchase invoice (TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS).</summary>
    [Table("TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS")]
    public partial class NotaCompraItens
    {
        /// <summary>
        /// CD_ITEM is not the key; CD_ITEM_ID is, so updates and deletes go by CodigoId.
        /// </summary>
        [Column("CD_ITEM")]
        public int Codigo { get; set; }

        /// <summary>
        /// Nullable, like the other CBS, IBS and selective tax columns, so a missing value reads as
        /// null, not 0.
        /// </summary>
        [Column("NR_ALIQUOTA_CBS")]
        public decimal? AliquotaCbs { get; set; }

        [Column("NR_ALIQUOTA_COFINS")]
        public decimal AliquotaCofins { get; set; }

        [Column("NR_ALIQUOTA_IBS_ESTADUAL")]
        public decimal? AliquotaIbsEstadual { get; set; }

        [Column("NR_ALIQUOTA_IBS_MUNICIPAL")]
        public decimal? AliquotaIbsMunicipal { get; set; }

        [Column("NR_ALIQUOTA_ICMS")]
        public decimal AliquotaIcms { get; set; }

        [Column("NR_ALIQUOTA_ICMS_ST")]
        public decimal AliquotaIcmsSt { get; set; }

        [Column("NR_ALIQUOTA_IMPOSTO_SELETIVO")]
        public decimal? AliquotaImpostoSeletivo { get; set; }

        [Column("NR_ALIQUOTA_IPI")]
        public decimal AliquotaIpi { get; set; }

        [Column("NR_ALIQUOTA_PIS")]
        public decimal AliquotaPis { get; set; }

        [Column("CD_CLASSIFICACAO_TRIBUTARIA_IBS_CBS")]
        public string CodigoClassificacaoTributariaIbsCbs { get; set; }

        /// <summary>
        /// Key of the association below, matched with NaturezaMaterial.Codigo; it is non-nullable,
        /// so an unset value is 0.
        /// </summary>
        [Column("CD_CME")]
        public int CodigoCme { get; set; }

        [Column("CD_CST_IBS_CBS")]
        public string CodigoCstIbsCbs { get; set; }

        /// <summary>
        /// The note's CD_LANCAMENTO, the primary key of NotaCompra, which ties the item to its
        /// header.
        /// </summary>
        [Column("CD_LANCAMENTO")]
        public int CodigoEntrada { get; set; }

        /// <summary>
        /// Primary key, so LinqToDB's Update and Delete of an item find its row by this column
        /// alone; it is not marked Identity, so inserts write whatever value it holds.
        /// </summary>
        [Column("CD_ITEM_ID"), PrimaryKey]
        public int CodigoId { get; set; }

        [Column("CD_MATERIAL")]
        public int CodigoMaterial { get; set; }

        /// <summary>
        /// A string, while the PIS and COFINS situations are ints.
        /// </summary>
        [Column("CD_SITUACAO_TRIBUTARIA")]
        public string CodigoSituacaoTributaria { get; set; }

        [Column("CD_SITUACAO_TRIBUTARIA_COFINS")]
        public int CodigoSituacaoTributariaCofins { get; set; }

        [Column("CD_SITUACAO_TRIBUTARIA_PIS")]
        public int CodigoSituacaoTributariaPis { get; set; }

        [Column("DT_CADASTRO")]
        public DateTime DataCadastro { get; set; }

        [Column("DS_CFOP")]
        public string DescricaoCfop { get; set; }

        /// <summary>
        /// Filled only when a query asks for it, for example with LoadWith; CanBeNull lets LinqToDB
        /// use a left join, so an item whose CD_CME matches no stock nature is still returned with
        /// a null NaturezaMaterial.
        /// </summary>
        [Association(ThisKey = nameof(CodigoCme), OtherKey = nameof(NaturezaMaterial.Codigo), CanBeNull = true)]
        public NaturezaMaterial NaturezaMaterial { get; set; }

        [Column("NR_PERCENTUAL_FCP")]
        public decimal PorcentagemFcp { get; set; }

        /// <summary>
        /// Nullable, unlike PorcentagemFcp, so a missing FCP-ST rate reads null.
        /// </summary>
        [Column("NR_PERCENTUAL_FCP_ST")]
        public decimal? PorcentagemFcpSt { get; set; }

        [Column("NR_QUANTIDADE")]
        public decimal Quantidade { get; set; }

        [Column("DS_UNIDADE")]
        public string Unidade { get; set; }

        [Column("VL_AJUSTE_IPI")]
        public decimal ValorAjusteIpi { get; set; }

        [Column("VL_BASE_FUNRURAL")]
        public decimal ValorBaseFunrural { get; set; }

        [Column("VL_BASE_IBS_ESTADUAL")]
        public decimal? ValorBaseIbsEstadual { get; set; }

        [Column("VL_BASE_ICMS")]
        public decimal ValorBaseIcms { get; set; }

        [Column("VL_BASE_ICMS_ST")]
        public decimal ValorBaseIcmsSt { get; set; }

        [Column("VL_BASE_IMPOSTO_SELETIVO")]
        public decimal? ValorBaseImpostoSeletivo { get; set; }

        [Column("VL_BASE_IPI")]
        public decimal ValorBaseIpi { get; set; }

        [Column("VL_BASE_PIS_COFINS")]
        public decimal ValorBasePisCofins { get; set; }

        [Column("VL_CBS")]
        public decimal? ValorCbs { get; set; }

        [Column("VL_COFINS")]
        public decimal ValorCofins { get; set; }

        /// <summary>
        /// VL_DESCONTO and VL_DESCONTO_ITEM are read separately, and the header NotaCompra has its
        /// own VL_DESCONTO as well.
        /// </summary>
        [Column("VL_DESCONTO")]
        public decimal ValorDesconto { get; set; }

        [Column("VL_DESCONTO_ITEM")]
        public decimal ValorDescontoItem { get; set; }

        [Column("VL_FCP_ICMS")]
        public decimal ValorFcpIcms { get; set; }

        [Column("VL_FCP_ST")]
        public decimal ValorFcpSt { get; set; }

        [Column("VL_FRETE_NF")]
        public decimal ValorFreteNf { get; set; }

        [Column("VL_FUNRURAL")]
        public decimal ValorFunrural { get; set; }

        [Column("VL_IBS_ESTADUAL")]
        public decimal? ValorIbsEstadual { get; set; }

        [Column("VL_IBS_MUNICIPAL")]
        public decimal? ValorIbsMunicipal { get; set; }

        [Column("VL_ICMS")]
        public decimal ValorIcms { get; set; }

        [Column("VL_ICMS_MONOFASICO")]
        public decimal ValorIcmsMonofasico { get; set; }

        [Column("VL_ICMS_ST")]
        public decimal ValorIcmsSt { get; set; }

        [Column("VL_IMPOSTO_SELETIVO")]
        public decimal? ValorImpostoSeletivo { get; set; }

        [Column("VL_IPI")]
        public decimal ValorIpi { get; set; }

        [Column("VL_ISENTAS_ICMS")]
        public decimal ValorIsentasIcms { get; set; }

        [Column("VL_OUTRAS")]
        public decimal ValorOutras { get; set; }

        [Column("VL_OUTRAS_ICMS")]
        public decimal ValorOutrasIcms { get; set; }

        [Column("VL_PIS")]
        public decimal ValorPis { get; set; }

        [Column("VL_RECEITA_PIS_COFINS")]
        public decimal ValorReceitaPisCofins { get; set; }

        [Column("VL_SEGURO")]
        public decimal ValorSeguro { get; set; }

        /// <summary>
        /// The item's VL_TOTAL; the header's total is mapped in another part of NotaCompra under
        /// the same column name.
        /// </summary>
        [Column("VL_TOTAL")]
        public decimal ValorTotal { get; set; }

        [Column("VL_UNITARIO")]
        public decimal ValorUnitario { get; set; }
    }
}
