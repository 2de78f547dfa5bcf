/*
 * Query result for an item of a price list linked to the sales-force service: the link's code, the
 * list, the service's list code, the item, its unit price and last update.
 */
using System;
using LinqToDB.Mapping;

namespace Mivorio.Empresarial.BD.Tabelas.MercosMobile
{
    /// <summary>Item of an integrated price list, with the list's link to the sales-force service.</summary>
    public class DadosTabelaPrecoItem
    {
        [Column("CD_TABELA_PRECO_API")]
        public int Codigo { get; set; }

        [Column("CD_TABELA_PRECO")]
        public int CodigoTabelaPreco { get; set; }

        [Column("CD_TABELA_PRECO_API_MERCOS")]
        public long CodigoTabelaPrecoApi { get; set; }

        [Column("CD_MATERIAL")]
        public int CodigoMaterial { get; set; }

        /// <summary>
        /// Nullable, so an item may come with no price.
        /// </summary>
        [Column("VL_UNITARIO")]
        public decimal? ValorUnitario { get; set; }

        [Column("DT_ATUALIZACAO")]
        public DateTime? DataAtualizacao { get; set; }
    }
}
