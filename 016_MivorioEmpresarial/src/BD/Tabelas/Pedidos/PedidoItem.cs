/*
 * Maps one line of a sales order in TBL_PEDIDOS_ITENS for LinqToDB: the material with its
 * description and unit, quantity, unit and total prices in plain, net and _MOEDA forms, discounts,
 * IPI and ICMS rates, weights, commission, the CME code and text, and the IBS/CBS codes. CD_ID is
 * the database-generated key, so rows are inserted without it; CD_PEDIDO ties the line to its
 * Pedido and CD_ITEM numbers it within that order.
 */
using System;
using LinqToDB.Mapping;

namespace Mivorio.Empresarial.BD.Tabelas
{
    /// <summary>Item of a sales order (TBL_PEDIDOS_ITENS).</summary>
    [Table("TBL_PEDIDOS_ITENS")]
    public class PedidoItem
    {
        [Column("CD_ID"), PrimaryKey, Identity]
        public int CodigoId { get; set; }

        [Column("CD_PEDIDO")]
        public int CodigoPedido { get; set; }

        [Column("CD_ITEM")]
        public int CodigoItem { get; set; }

        [Column("CD_MATERIAL")]
        public int CodigoMaterial { get; set; }

        [Column("DS_MATERIAL")]
        public string DescricaoMaterial { get; set; }

        [Column("DS_UNIDADE")]
        public string DescricaoUnidade { get; set; }

        [Column("CD_VENDEDOR")]
        public int CodigoVendedor { get; set; }

        [Column("CD_USUARIO")]
        public int CodigoUsuario { get; set; }

        [Column("CD_USUARIOAT")]
        public int CodigoUsuarioAtualizou { get; set; }

        [Column("DT_CADASTRO")]
        public DateTime DataCadastro { get; set; }

        [Column("DT_ATUALIZACAO")]
        public DateTime DataAtualizacao { get; set; }

        [Column("NR_QUANTIDADE")]
        public decimal ValorQuantidade { get; set; }

        [Column("VL_UNITARIO")]
        public decimal ValorUnitario { get; set; }

        [Column("VL_UNITARIO_LIQUIDO")]
        public decimal ValorUnitarioLiquido { get; set; }

        [Column("VL_UNITARIO_MOEDA")]
        public decimal ValorUnitarioMoeda { get; set; }

        [Column("VL_TOTAL")]
        public decimal ValorTotal { get; set; }

        [Column("VL_TOTAL_LIQUIDO")]
        public decimal ValorTotalLiquido { get; set; }

        [Column("VL_TOTAL_MOEDA")]
        public decimal ValorTotalMoeda { get; set; }

        /// <summary>
        /// VL_DESCONTO, VL_DESCONTO_ITEM and PC_DESCONTO are stored as separate columns; this class
        /// does not derive one from another or from VL_UNITARIO, so each is written exactly as set.
        /// </summary>
        [Column("VL_DESCONTO")]
        public decimal ValorDesconto { get; set; }

        [Column("VL_DESCONTO_ITEM")]
        public decimal ValorDescontoItem { get; set; }

        [Column("PC_DESCONTO")]
        public decimal PercentualDesconto { get; set; }

        [Column("VL_OUTRAS")]
        public decimal ValorOutras { get; set; }

        [Column("VL_ALIQUOTA_IPI")]
        public decimal AliquotaIpi { get; set; }

        [Column("VL_IPI")]
        public decimal ValorIpi { get; set; }

        [Column("VL_ICMS_SUBST")]
        public decimal ValorIcmsSubst { get; set; }

        /// <summary>
        /// The ICMS rate, ICMS substitution rate and margin and PC_REDUCAO are decimal? and can be
        /// NULL, whereas AliquotaIpi, ValorIpi and ValorIcmsSubst are plain decimal and write 0
        /// when unset.
        /// </summary>
        [Column("VL_ALIQUOTA_ICMS")]
        public decimal? AliquotaIcms { get; set; }

        [Column("VL_ALIQUOTA_ICMS_SUBST")]
        public decimal? AliquotaIcmsSubst { get; set; }

        [Column("VL_ALIQUOTA_MARGEM_SUBST")]
        public decimal? AliquotaMargemSubst { get; set; }

        [Column("PC_REDUCAO")]
        public decimal? PercentualReducao { get; set; }

        [Column("PC_COMISSAO")]
        public decimal PercentualComissao { get; set; }

        [Column("NR_PESO")]
        public decimal? ValorPeso { get; set; }

        [Column("NR_PESO_LIQUIDO")]
        public decimal? ValorPesoLiquido { get; set; }

        /// <summary>
        /// CD_CME and DS_CME are exposed as CodigoNatureza and DescricaoNatureza; the code may be
        /// NULL and the text lives in its own column.
        /// </summary>
        [Column("CD_CME")]
        public int? CodigoNatureza { get; set; }

        [Column("DS_CME")]
        public string DescricaoNatureza { get; set; }

        [Column("CD_CST_IBS_CBS")]
        public string CodigoCstIbsCbs { get; set; }

        [Column("CD_CLASSIFICACAO_TRIBUTARIA_IBS_CBS")]
        public string CodigoClassificacaoTributariaIbsCbs { get; set; }

        [Column("X_PROMOCAO")]
        public bool Promocao { get; set; }

        /// <summary>
        /// CD_LANCAMENTO_FATURAMENTO is int? and stays NULL until a value is written to it.
        /// </summary>
        [Column("CD_LANCAMENTO_FATURAMENTO")]
        public int? CodigoLancamentoFaturamento { get; set; }

        [Column("DS_OBSERVACAO")]
        public string DescricaoObservacao { get; set; }
    }
}
