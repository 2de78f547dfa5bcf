/*
 * Maps the withheld-tax rows of a purchase-invoice item for LinqToDB, one decimal or int property
 * per column and no logic of its own. Each withheld tax has a rate, a calculation base and a value
 * column. PIS, COFINS, CSLL and IRRF also carry a retention code and a variation value, while INSS
 * and ISS-QN have only the three. The members are ordered alphabetically by property name, so the
 * columns of one tax are spread across the class.
 */
using LinqToDB.Mapping;

namespace Mivorio.Empresarial.BD.Tabelas
{
    /// <summary>Withheld taxes of a purchase invoice item (TBL_COMPRAS_NOTAFISCAL_ENTRADA_RETIDO).</summary>
    [Table("TBL_COMPRAS_NOTAFISCAL_ENTRADA_RETIDO")]
    public partial class NotaCompraItensRetido
    {
        [Column("NR_ALIQUOTA_COFINS")]
        public decimal AliquotaCofins { get; set; }

        [Column("NR_ALIQUOTA_CSLL")]
        public decimal AliquotaCsll { get; set; }

        [Column("NR_ALIQUOTA_INSS")]
        public decimal AliquotaInss { get; set; }

        [Column("NR_ALIQUOTA_IRRF")]
        public decimal AliquotaIrrf { get; set; }

        [Column("NR_ALIQUOTA_ISS_QN")]
        public decimal AliquotaIssQn { get; set; }

        [Column("NR_ALIQUOTA_PIS")]
        public decimal AliquotaPis { get; set; }

        /// <summary>
        /// No member of this class carries a PrimaryKey attribute, so to LinqToDB CD_ENTRADA here
        /// and CD_ITEM below are plain columns with no key semantics.
        /// </summary>
        [Column("CD_ENTRADA")]
        public int CodigoEntrada { get; set; }

        [Column("CD_IMPOSTO_RETIDO_CSLL")]
        public int CodigoImpostoRetidoCSLL { get; set; }

        [Column("CD_IMPOSTO_RETIDO_COFINS")]
        public int CodigoImpostoRetidoCofins { get; set; }

        [Column("CD_IMPOSTO_RETIDO_IRRF")]
        public int CodigoImpostoRetidoIRRF { get; set; }

        [Column("CD_IMPOSTO_RETIDO_PIS")]
        public int CodigoImpostoRetidoPIS { get; set; }

        [Column("CD_ITEM")]
        public int CodigoItem { get; set; }

        /// <summary>
        /// NR_FINALIDADE_RETENCAO is held as a plain int, and this mapping applies no enum or range
        /// check to it.
        /// </summary>
        [Column("NR_FINALIDADE_RETENCAO")]
        public int NumeroFinalidadeRetencao { get; set; }

        [Column("VL_BASE_CALCULO_COFINS")]
        public decimal ValorBaseCalculoCofins { get; set; }

        [Column("VL_BASE_CALCULO_CSLL")]
        public decimal ValorBaseCalculoCsll { get; set; }

        [Column("VL_BASE_CALCULO_INSS")]
        public decimal ValorBaseCalculoInss { get; set; }

        [Column("VL_BASE_CALCULO_IRRF")]
        public decimal ValorBaseCalculoIrrf { get; set; }

        [Column("VL_BASE_CALCULO_ISS_QN")]
        public decimal ValorBaseCalculoIssQn { get; set; }

        [Column("VL_BASE_CALCULO_PIS")]
        public decimal ValorBaseCalculoPis { get; set; }

        [Column("VL_COFINS")]
        public decimal ValorCofins { get; set; }

        [Column("VL_CSLL")]
        public decimal ValorCsll { get; set; }

        [Column("VL_INSS")]
        public decimal ValorInss { get; set; }

        [Column("VL_IRRF")]
        public decimal ValorIrrf { get; set; }

        [Column("VL_ISS_QN")]
        public decimal ValorIssQn { get; set; }

        [Column("VL_PIS")]
        public decimal ValorPis { get; set; }

        /// <summary>
        /// This combined value is a stored column of its own and is not computed here from
        /// ValorPis, ValorCofins and ValorCsll, so it changes only when it is assigned.
        /// </summary>
        [Column("VL_TOTAL_PIS_COFINS_CSSL")]
        public decimal ValorTotalPisCofinsCssl { get; set; }

        [Column("VL_VARIACAO_CSLL")]
        public decimal ValorVariacaoCSLL { get; set; }

        [Column("VL_VARIACAO_COFINS")]
        public decimal ValorVariacaoCofins { get; set; }

        [Column("VL_VARIACAO_IRRF")]
        public decimal ValorVariacaoIRRF { get; set; }

        [Column("VL_VARIACAO_PIS")]
        public decimal ValorVariacaoPIS { get; set; }
    }
}
