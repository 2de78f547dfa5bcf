/*
 * Links a branch's customer group to the segment code the sales-force service holds for it, with a
 * deletion flag and the integration time (TBL_ENTIDADES_GRUPO_INTEGRACOES_API).
 */
using System;
using LinqToDB.Mapping;

namespace Mivorio.Empresarial.BD.Tabelas.MercosMobile
{
    /// <summary>Customer group sent as a segment to the sales-force service (TBL_ENTIDADES_GRUPO_INTEGRACOES_API).</summary>
    [Table("TBL_ENTIDADES_GRUPO_INTEGRACOES_API")]
    public class ClienteSegmentoIntegracaoApi
    {
        /// <summary>
        /// Identity: the database fills it on insert, so LinqToDB leaves it out of the INSERT.
        /// </summary>
        [Column("CD_CODIGO"), PrimaryKey, Identity]
        public int Codigo { get; set; }

        [Column("CD_EMPRESA")]
        public int CodigoEmpresa { get; set; }

        [Column("CD_FILIAL")]
        public int CodigoFilial { get; set; }

        [Column("CD_GRUPO")]
        public int CodigoGrupoEntidade { get; set; }

        /// <summary>
        /// Nullable, so a row may lack the service's code.
        /// </summary>
        [Column("CD_SEGMENTO_API")]
        public long? CodigoSegmentoApi { get; set; }

        [Column("X_EXCLUIDO")]
        public bool Excluido { get; set; }

        [Column("DT_INTEGRACAO")]
        public DateTime DataIntegracao { get; set; }
    }
}
