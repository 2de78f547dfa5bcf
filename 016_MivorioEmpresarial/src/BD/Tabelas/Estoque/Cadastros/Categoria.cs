/*
 * Maps a product category row for LinqToDB. Categories form a tree through the nullable parent
 * code, and each may carry a separate e-commerce category code, an active flag and an e-commerce
 * integration flag.
 */
using System;
using LinqToDB.Mapping;

namespace Mivorio.Empresarial.BD.Tabelas.Estoque.Cadastros
{
    /// <summary>Product category (TBL_CATEGORIA_MATERIAL).</summary>
    [Table("TBL_CATEGORIA_MATERIAL")]
    public class Categoria
    {
        [Column("CD_CATEGORIA"), PrimaryKey]
        public int CodigoCategoria { get; set; }

        [Column("DS_CATEGORIA")]
        public string DescricaoCategoria { get; set; }

        /// <summary>
        /// Nullable, so a category may have no parent.
        /// </summary>
        [Column("CD_CATEGORIA_PAI")]
        public int? CodigoCategoriaPai { get; set; }

        [Column("CD_CATEGORIA_ECOMMERCE")]
        public int? CodigoCategoriaEcommerce { get; set; }

        [Column("X_ATIVO")]
        public bool Ativo { get; set; }

        [Column("X_INTEGRAR_ECOMMERCE")]
        public bool IntegrarEcommerce { get; set; }

        /// <summary>
        /// Nullable, so a category may have no recorded update date.
        /// </summary>
        [Column("DT_ATUALIZACAO")]
        public DateTime? DataAtualizacao { get; set; }
    }
}
