/*
 * Adds descriptive and pricing columns to the price-list item: item number, product and unit
 * descriptions, cost, margin, commission, base and minimum prices, the estimated and minimum
 * estimated profit percentages, and who created and changed the row.
 */
using System;
using LinqToDB.Mapping;

namespace Mivorio.Empresarial.BD.Tabelas.Estoque.TabelaPreco
{
    /// <summary>The price-table item columns the sales simulator writes when it adds a product (026's SQL on TBL_TABELA_PRECOS_ITENS).</summary>
    public partial class TabelaPrecoItem
    {
        /// <summary>
        /// Nullable item number. The row is still found by list and product, the composite key.
        /// </summary>
        [Column("CD_ITEM")]
        public int? CodigoItem { get; set; }

        [Column("DS_MATERIAL")]
        public string DescricaoMaterial { get; set; }

        [Column("DS_UNIDADE")]
        public string DescricaoUnidadeMedida { get; set; }

        /// <summary>
        /// Each value column here is a nullable decimal, so a caller reading cost, margin or prices
        /// must treat a missing value apart from zero.
        /// </summary>
        [Column("VL_CUSTO")]
        public decimal? ValorCusto { get; set; }

        [Column("VL_MARGEM")]
        public decimal? ValorMargem { get; set; }

        [Column("PR_COMISSAO")]
        public decimal? PercentualComissao { get; set; }

        [Column("VL_BASE_TABELA")]
        public decimal? ValorBaseTabela { get; set; }

        [Column("VL_MINIMO")]
        public decimal? ValorMinimo { get; set; }

        [Column("PR_LUCRO_ESTIMADO")]
        public decimal? PercentualLucroEstimado { get; set; }

        [Column("PR_LUCRO_MINIMO_ESTIMADO")]
        public decimal? PercentualLucroMinimoEstimado { get; set; }

        [Column("CD_USUARIO")]
        public int? CodigoUsuario { get; set; }

        [Column("CD_USUARIOAT")]
        public int? CodigoUsuarioAtualizou { get; set; }

        [Column("DT_CADASTRO")]
        public DateTime? DataCadastro { get; set; }
    }
}
