/*
 * Maps the hour value of one kind of hours on one contract through LINQ to SQL attributes. The
 * database generates the key, and dsHorasContrato travels with the row without a column of its
 * own.
 */
using System;
using System.Data.Linq.Mapping;

namespace Mivorio.Empresarial.Dominio.Entidades.TimeSheet
{
    /// <summary>
    /// The hour value of one kind of hours on one contract (TBL_TIMESHEET_CONTRATO_DETALHAMENTO_HORAS);
    /// xPadrao marks the contract's default kind.
    /// </summary>
    [Table(Name = "TBL_TIMESHEET_CONTRATO_DETALHAMENTO_HORAS")]
    public class ContratoDetalhamentoHoras
    {
        [Column(Name = "ID", IsPrimaryKey = true, IsDbGenerated = true)]
        public int? id { get; set; }

        [Column(Name = "ID_CONTRATO")]
        public int? idContrato { get; set; }

        [Column(Name = "ID_HORAS_CONTRATO")]
        public int? idHorasContrato { get; set; }

        /// <summary>
        /// It has no Column attribute, so LINQ to SQL neither reads nor writes it; it holds a value
        /// only when code outside this mapping fills it.
        /// </summary>
        public string dsHorasContrato { get; set; }

        [Column(Name = "VL_HORA")]
        public decimal vlHora { get; set; }

        /// <summary>
        /// Unlike vlHora, this value is nullable, so a row may have no adjusted value.
        /// </summary>
        [Column(Name = "VL_REAJUSTADO")]
        public decimal? vlReajustado { get; set; }

        [Column(Name = "X_PADRAO")]
        public bool xPadrao { get; set; }

        [Column(Name = "DT_CADASTRO")]
        public DateTime? dtCadastro { get; set; }

        [Column(Name = "DT_ATUALIZACAO")]
        public DateTime? dtAtualizacao { get; set; }
    }
}
