/*
 * Maps a price list for a company and optionally a branch. It holds a description, a general
 * discount percentage and a general increase percentage, flags for web orders and for being
 * active, and the last update date.
 */
using System;
using LinqToDB.Mapping;

namespace Mivorio.Empresarial.BD.Tabelas.Estoque.TabelaPreco
{
    /// <summary>Price list (TBL_TABELA_PRECOS).</summary>
    [Table("TBL_TABELA_PRECOS")]
    public class TabelaPreco
    {
        [Column("CD_TABELA_PRECO"), PrimaryKey]
        public int Codigo { get; set; }

        [Column("CD_EMPRESA")]
        public int CodigoEmpresa { get; set; }

        /// <summary>
        /// Nullable, unlike the company code, so a list can exist without a branch.
        /// </summary>
        [Column("CD_FILIAL")]
        public int? CodigoFilial { get; set; }

        [Column("DS_TABELA_PRECO")]
        public string DescricaoTabelaPreco { get; set; }

        [Column("PC_DESCONTO")]
        public decimal PercentualDesconto { get; set; }

        [Column("PC_ACRESCIMO")]
        public decimal PercentualAcrescimo { get; set; }

        [Column("X_INTEGRACAO_PEDIDO_WEB")]
        public bool IntegracaoPedidoWeb { get; set; }

        [Column("X_ATIVO")]
        public bool Ativo { get; set; }

        [Column("DT_ATUALIZACAO")]
        public DateTime? DataAtualizacao { get; set; }
    }
}
