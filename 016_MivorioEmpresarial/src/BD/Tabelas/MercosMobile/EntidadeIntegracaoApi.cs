/*
 * Maps TBL_ENTIDADES_INTEGRACOES_API, linking a customer of a company's branch to its code in the
 * sales-force service, with a deletion flag and the integration time.
 */
using System;
using LinqToDB.Mapping;

namespace Mivorio.Empresarial.BD.Tabelas.MercosMobile
{
    /// <summary>Customer linked to the sales-force service (TBL_ENTIDADES_INTEGRACOES_API).</summary>
    [Table("TBL_ENTIDADES_INTEGRACOES_API")]
    public class EntidadeIntegracaoApi
    {
        /// <summary>
        /// Identity: the database assigns it, so inserts skip it.
        /// </summary>
        [Column("CD_CODIGO"), PrimaryKey, Identity]
        public int Codigo { get; set; }

        [Column("CD_EMPRESA")]
        public int CodigoEmpresa { get; set; }

        [Column("CD_FILIAL")]
        public int CodigoFilial { get; set; }

        [Column("CD_ENTIDADE")]
        public int CodigoEntidade { get; set; }

        /// <summary>
        /// Nullable, unlike the carrier table's code.
        /// </summary>
        [Column("CD_ENTIDADE_API")]
        public long? CodigoEntidadeApi { get; set; }

        [Column("X_EXCLUIDO")]
        public bool Excluido { get; set; }

        [Column("DT_INTEGRACAO")]
        public DateTime DataIntegracao { get; set; }
    }
}
