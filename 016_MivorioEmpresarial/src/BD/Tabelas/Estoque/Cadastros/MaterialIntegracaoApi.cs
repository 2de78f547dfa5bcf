/*
 * Keeps, per company and branch, the link between a local product and the id the sales-force
 * service gave it. It also holds the product's category, an active flag and the integration date.
 */
using System;
using LinqToDB.Mapping;

namespace Mivorio.Empresarial.BD.Tabelas.Estoque.Cadastros
{
    /// <summary>Product sent to the sales-force service (TBL_MATERIAIS_INTEGRACOES_API).</summary>
    [Table("TBL_MATERIAIS_INTEGRACOES_API")]
    public class MaterialIntegracaoApi
    {
        /// <summary>
        /// Long identity generated by the database; LinqToDB omits it on insert.
        /// </summary>
        [Column("CD_ID"), PrimaryKey, Identity]
        public long CoigoId { get; set; }

        [Column("CD_EMPRESA")]
        public int CodigoEmpresa { get; set; }

        [Column("CD_FILIAL")]
        public int CodigoFilial { get; set; }

        [Column("CD_MATERIAL")]
        public int CodigoMaterial { get; set; }

        /// <summary>
        /// Long and nullable, unlike the local int code, so the service's id may be absent.
        /// </summary>
        [Column("CD_MATERIAL_API")]
        public long? CodigoMaterialApi { get; set; }

        [Column("CD_CATEGORIA")]
        public int? CodigoCategoria { get; set; }

        [Column("X_ATIVO")]
        public bool Ativo { get; set; }

        [Column("DT_INTEGRACAO")]
        public DateTime DataIntegracao { get; set; }
    }
}
