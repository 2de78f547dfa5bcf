/*
 * Maps a product image for e-commerce. It holds a database-generated key, the product and item
 * numbers, the image URL, a main-image flag, and the dates of the last change and of the last
 * mobile integration.
 */
using System;
using LinqToDB.Mapping;

namespace Mivorio.Empresarial.BD.Tabelas.Estoque.Cadastros
{
    /// <summary>Image of a product (TBL_MATERIAIS_ECOMMERCE_IMAGEM).</summary>
    [Table("TBL_MATERIAIS_ECOMMERCE_IMAGEM")]
    public class MaterialEcommerceImagem
    {
        /// <summary>
        /// Identity column: the database assigns it and inserts leave it out.
        /// </summary>
        [Column("CD_ID"), PrimaryKey, Identity]
        public int Codigo { get; set; }

        [Column("CD_MATERIAL")]
        public int CodigoMaterial { get; set; }

        [Column("CD_ITEM")]
        public int CodigoItem { get; set; }

        [Column("DS_URL")]
        public string Url { get; set; }

        [Column("X_PRINCIPAL")]
        public bool ImagemPrincipal { get; set; }

        [Column("DT_ATUALIZACAO")]
        public DateTime? DataAtualizacao { get; set; }

        /// <summary>
        /// Nullable, so an image with no recorded integration has no date here.
        /// </summary>
        [Column("DT_INTEGRACAO_MERCOS_MOBILE")]
        public DateTime? DataIntegracaoMercosMobile { get; set; }
    }
}
