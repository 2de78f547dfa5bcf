/*
 * Maps TBL_TIMESHEET_FECHAMENTO_PERIODO with LINQ to SQL attributes. Every member is nullable, so
 * a new instance has no key, company, branch or dates set.
 */
using System;
using System.Data.Linq.Mapping;

namespace Mivorio.Empresarial.Dominio.ObjetosDeValor.TimeSheet
{
    /// <summary>
    /// A row of the closed-period search.
    /// </summary>
    [Table(Name = "TBL_TIMESHEET_FECHAMENTO_PERIODO")]
    public class FechamentoPeriodoPesquisa
    {
        [Column(Name = "ID", IsPrimaryKey = true)]
        public int? id { get; set; }

        [Column(Name = "CD_EMPRESA")]
        public int? cdEmpresa { get; set; }

        [Column(Name = "CD_FILIAL")]
        public int? cdFilial { get; set; }

        /// <summary>
        /// dtInicial and dtFinal bound the closed period, and either one may be null.
        /// </summary>
        [Column(Name = "DT_INICIAL")]
        public DateTime? dtInicial { get; set; }

        [Column(Name = "DT_FINAL")]
        public DateTime? dtFinal { get; set; }
    }
}
