/*
 * Maps a row of TBL_TIMESHEET_CONTRATO_DETALHAMENTO_HORAS through LINQ to SQL attributes
 * (System.Data.Linq.Mapping), not LinqToDB's.
 */
using System.Data.Linq.Mapping;

namespace Mivorio.Empresarial.Dominio.ObjetosDeValor.TimeSheet
{
    /// <summary>
    /// A row of the contract hour-detail search.
    /// </summary>
    [Table(Name = "TBL_TIMESHEET_CONTRATO_DETALHAMENTO_HORAS")]
    public class ContratoDetalhamentoHoras
    {
        /// <summary>
        /// The key and both foreign codes are nullable; vlHora is not, so it reads as 0 on a new
        /// instance.
        /// </summary>
        [Column(Name = "ID", IsPrimaryKey = true)]
        public int? id { get; set; }

        [Column(Name = "ID_CONTRATO")]
        public int? idContrato { get; set; }

        [Column(Name = "ID_HORAS_CONTRATO")]
        public int? idHorasContrato { get; set; }

        [Column(Name = "VL_HORA")]
        public decimal vlHora { get; set; }
    }
}
