/*
 * Adds to the partial Material the columns the integration reads: IPI rate, commission, minimum
 * sale price, CD_INTELIGENTE code, note observation, active and web-order flags, weights,
 * dimensions, subgroup and last-update date. They map onto TBL_MATERIAIS through the [Table] in
 * Material.cs.
 */
using System;
using LinqToDB.Mapping;

namespace Mivorio.Empresarial.BD.Tabelas
{
    /// <summary>Item registration (TBL_MATERIAIS): the columns the sales-force integration (034) reads.</summary>
    public partial class Material
    {
        [Column("NR_ALIQUOTA_IPI")]
        public decimal AliquotaIpi { get; set; }

        [Column("PC_COMISSAO")]
        public decimal PercentualComissao { get; set; }

        /// <summary>
        /// Nullable, so an item with no minimum sale price reads as null rather than zero.
        /// </summary>
        [Column("VL_MINIMO_VENDA")]
        public decimal? ValorMinimoVenda { get; set; }

        [Column("CD_INTELIGENTE")]
        public string CodigoInteligente { get; set; }

        [Column("DS_OBSERVACAO_NF")]
        public string ObservacaoNf { get; set; }

        [Column("X_ATIVO")]
        public bool Ativo { get; set; }

        [Column("X_INTEGRACAO_PEDIDO_WEB")]
        public bool IntegracaoPedidoWeb { get; set; }

        /// <summary>
        /// Weights and dimensions are all nullable decimals, so any of them may be missing.
        /// </summary>
        [Column("NR_PESO_BRUTO")]
        public decimal? PesoBruto { get; set; }

        [Column("NR_PESO_LIQUIDO")]
        public decimal? PesoLiquido { get; set; }

        [Column("NR_LARGURA")]
        public decimal? Largura { get; set; }

        [Column("NR_ALTURA")]
        public decimal? Altura { get; set; }

        [Column("NR_COMPRIMENTO")]
        public decimal? Comprimento { get; set; }

        /// <summary>
        /// Non-null, unlike the nullable columns around it.
        /// </summary>
        [Column("CD_SUBGRUPO")]
        public int CodigoSubGrupo { get; set; }

        /// <summary>
        /// Nullable, so an item that has never been updated reads as null.
        /// </summary>
        [Column("DT_ATUALIZACAO")]
        public DateTime? DataAtualizacao { get; set; }
    }
}
