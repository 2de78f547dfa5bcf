/*
 * Maps a product's price in a price list. The pair of list and product codes is the composite key
 * LinqToDB uses to find the row.
 */
using System;
using LinqToDB.Mapping;

namespace Mivorio.Empresarial.BD.Tabelas.Estoque.TabelaPreco
{
    /// <summary>Price of a product in a price list (TBL_TABELA_PRECOS_ITENS).</summary>
    [Table("TBL_TABELA_PRECOS_ITENS")]
    public partial class TabelaPrecoItem
    {
        [Column("CD_TABELA_PRECO"), PrimaryKey]
        public int CodigoTabelaPreco { get; set; }

        [Column("CD_MATERIAL"), PrimaryKey]
        public int CodigoMaterial { get; set; }

        /// <summary>
        /// Nullable, so a product may be in a list without a unit price.
        /// </summary>
        [Column("VL_UNITARIO")]
        public decimal? ValorUnitario { get; set; }

        [Column("DT_ATUALIZACAO")]
        public DateTime? DataAtualizacao { get; set; }
    }
}
