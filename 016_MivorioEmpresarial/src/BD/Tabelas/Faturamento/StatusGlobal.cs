/*
 * Maps one status of orders and quotes in TBL_STATUS_GLOBAL, with flags that mark a quote status,
 * a finishing status and a lost status.
 */
using System;
using LinqToDB.Mapping;

namespace Mivorio.Empresarial.BD.Tabelas.Faturamento
{
    /// <summary>Order and quote status (TBL_STATUS_GLOBAL).</summary>
    [Table("TBL_STATUS_GLOBAL")]
    public class StatusGlobal
    {
        /// <summary>
        /// Not an identity; the codes are supplied, not generated.
        /// </summary>
        [Column("CD_STATUS"), PrimaryKey]
        public int Codigo { get; set; }

        [Column("DS_STATUS")]
        public string DescricaoStatus { get; set; }

        [Column("X_ORCAMENTO")]
        public bool Orcamento { get; set; }

        [Column("X_FINALIZACAO")]
        public bool Finalizacao { get; set; }

        [Column("X_PERDIDO")]
        public bool Perdido { get; set; }
    }
}
