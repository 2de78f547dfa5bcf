/*
 * Records, per company and branch, how a local category was sent to the sales-force service. It
 * keeps the service's own category id and parent next to the local code, with a deletion flag and
 * the integration date.
 */
using System;
using LinqToDB.Mapping;

namespace Mivorio.Empresarial.BD.Tabelas.Estoque.Cadastros
{
    /// <summary>Category sent to the sales-force service (TBL_CATEGORIA_MATERIAL_INTEGRACOES_API).</summary>
    [Table("TBL_CATEGORIA_MATERIAL_INTEGRACOES_API")]
    public class CategoriaMaterialIntegracoesApi
    {
        /// <summary>
        /// Identity column: LinqToDB leaves it out of inserts and the database assigns it.
        /// </summary>
        [Column("CD_CODIGO"), PrimaryKey, Identity]
        public int Codigo { get; set; }

        [Column("CD_EMPRESA")]
        public int CodigoEmpresa { get; set; }

        [Column("CD_FILIAL")]
        public int CodigoFilial { get; set; }

        [Column("CD_CATEGORIA")]
        public int CodigoCategoria { get; set; }

        [Column("CD_CATEGORIA_API")]
        public int? CodigoCategoriaApi { get; set; }

        [Column("CD_CATEGORIA_PAI")]
        public int? CodigoCategoriaPai { get; set; }

        [Column("X_EXCLUIDO")]
        public bool Excluido { get; set; }

        [Column("DT_INTEGRACAO")]
        public DateTime DataIntegracao { get; set; }
    }
}
