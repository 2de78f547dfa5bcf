/*
 * Links products to categories. The pair of product and category codes is the composite key
 * LinqToDB uses to find a row.
 */
using System;
using LinqToDB.Mapping;

namespace Mivorio.Empresarial.BD.Tabelas.Estoque.Cadastros
{
    /// <summary>Category of a product (TBL_MATERIAIS_CATEGORIAS).</summary>
    [Table("TBL_MATERIAIS_CATEGORIAS")]
    public class MaterialCategoria
    {
        [Column("CD_MATERIAL"), PrimaryKey]
        public int CodigoMaterial { get; set; }

        [Column("CD_CATEGORIA"), PrimaryKey]
        public int CodigoCategoria { get; set; }
    }
}
