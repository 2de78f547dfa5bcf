using System;
using System.Data.Linq.Mapping;

namespace Mivorio.Empresarial.Dominio.Entidades.TimeSheet
{
    /// <summary>
    /// A kind of contract hours (TBL_TIMESHEET_HORAS_CONTRATO) with its hour value and its billing
    /// rule nrFaturarHoras: 0 ask on each entry, 1 bill, 2 do not bill.
    /// </summary>
    [Table(Name = "TBL_TIMESHEET_HORAS_CONTRATO")]
    public class HorasContrato
    {
        [Column(Name = "ID", IsPrimaryKey = true, IsDbGenerated = true)]
        public int? id { get; set; }

        [Column(Name = "DS_DESCRICAO")]
        public string dsDescricao { get; set; }

        [Column(Name = "VL_HORAS")]
        public decimal vlHoras { get; set; }

        [Column(Name = "NR_FATURAR_HORAS")]
        public int nrFaturarHoras { get; set; }

        [Column(Name = "DT_CADASTRO")]
        public DateTime? dtCadastro { get; set; }

        [Column(Name = "DT_ATUALIZACAO")]
        public DateTime? dtAtualizacao { get; set; }
    }
}
