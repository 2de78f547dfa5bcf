/*
 * Records a price list sent to the sales-force service, per company and branch. It holds the local
 * list code, the id the service returned, a deletion flag and the integration date. The database
 * generates the row key.
 */
using System;
using LinqToDB.Mapping;

namespace Mivorio.Empresarial.BD.Tabelas.Estoque.TabelaPreco
{
    /// <summary>Price list sent to the sales-force service (TBL_TABELA_PRECOS_INTEGRACOES_API).</summary>
    [Table("TBL_TABELA_PRECOS_INTEGRACOES_API")]
    public class TabelaPrecoApi
    {
        [Column("CD_CODIGO"), PrimaryKey, Identity]
        public int Codigo { get; set; }

        [Column("CD_EMPRESA")]
        public int CodigoEmpresa { get; set; }

        [Column("CD_FILIAL")]
        public int CodigoFilial { get; set; }

        [Column("CD_TABELA_PRECO")]
        public int CodigoTabelaPreco { get; set; }

        /// <summary>
        /// Long, unlike the int local list code.
        /// </summary>
        [Column("CD_TABELA_PRECO_API")]
        public long CodigoTabelaPrecoApi { get; set; }

        [Column("X_EXCLUIDO")]
        public bool Excluido { get; set; }

        [Column("DT_INTEGRACAO")]
        public DateTime DataIntegracao { get; set; }
    }
}
