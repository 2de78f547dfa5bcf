/*
 * Maps a TBL_TIMESHEET row through LINQ to SQL attributes; the property data reads DT_LANCAMENTO,
 * so its name differs from the column's.
 */
using System;
using System.Data.Linq.Mapping;

namespace Mivorio.Empresarial.Dominio.ObjetosDeValor.TimeSheet
{
    /// <summary>
    /// A row of the time-sheet search: the entry's key and what identifies it.
    /// </summary>
    [Table(Name = "TBL_TIMESHEET")]
    public class TimeSheet
    {
        [Column(Name = "ID", IsPrimaryKey = true)]
        public int? id { get; set; }

        [Column(Name = "DT_LANCAMENTO")]
        public DateTime? data { get; set; }

        [Column(Name = "CD_FUNCIONARIO")]
        public int? cdFuncionario { get; set; }

        [Column(Name = "CD_CONTRATO")]
        public int? cdContrato { get; set; }

        /// <summary>
        /// Start and end are nullable TimeSpan values, so a duration needs both to be present: for
        /// example, 08:00 to 12:30 gives hrFim - hrInicio = 4:30.
        /// </summary>
        [Column(Name = "HR_INICIO")]
        public TimeSpan? hrInicio { get; set; }

        [Column(Name = "HR_FIM")]
        public TimeSpan? hrFim { get; set; }

        [Column(Name = "DS_COMPLEMENTAR")]
        public string dsComplementar { get; set; }

        [Column(Name = "X_FATURAR_HORAS")]
        public bool xFaturarHoras { get; set; }
    }
}
