/*
 * Records a price-list item sent to the sales-force service, per company and branch. It is
 * identified by the service's ids for the list, the product and the item, and carries a deletion
 * flag and the integration date.
 */
using System;
using LinqToDB.Mapping;

namespace Mivorio.Empresarial.BD.Tabelas.Estoque.TabelaPreco
{
    /// <summary>Price-list item sent to the sales-force service (TBL_TABELA_PRECOS_ITENS_INTEGRACOES_API).</summary>
    [Table("TBL_TABELA_PRECOS_ITENS_INTEGRACOES_API")]
    public class TabelaPrecoItemApi
    {
        [Column("CD_CODIGO"), PrimaryKey, Identity]
        public int Codigo { get; set; }

        [Column("CD_EMPRESA")]
        public int CodigoEmpresa { get; set; }

        [Column("CD_FILIAL")]
        public int CodigoFilial { get; set; }

        /// <summary>
        /// Int, while the product and item service ids beside it are long.
        /// </summary>
        [Column("CD_ID_TABELA_PRECO_API")]
        public int CodigoIdTabelaPrecoApi { get; set; }

        [Column("CD_ID_MATERIAL_API")]
        public long CodigoIdMaterialApi { get; set; }

        [Column("CD_ITEM_TABELA_PRECO_API")]
        public long CodigoItemTabelaPrecoApi { get; set; }

        [Column("X_EXCLUIDO")]
        public bool Excluido { get; set; }

        [Column("DT_INTEGRACAO")]
        public DateTime DataIntegracao { get; set; }
    }
}
