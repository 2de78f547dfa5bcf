using System;
using System.Data.Linq.Mapping;

namespace Mivorio.Empresarial.Dominio.Entidades.TimeSheet
{
    /// <summary>
    /// A closed period of time-sheet entries (TBL_TIMESHEET_FECHAMENTO_PERIODO): no entry dated
    /// from dtInicial to dtFinal may be saved or edited.
    /// </summary>
    [Table(Name = "TBL_TIMESHEET_FECHAMENTO_PERIODO")]
    public class FechamentoPeriodo
    {
        [Column(Name = "ID", IsPrimaryKey = true, IsDbGenerated = true)]
        public int? id { get; set; }

        [Column(Name = "CD_EMPRESA")]
        public int? cdEmpresa { get; set; }

        [Column(Name = "CD_FILIAL")]
        public int? cdFilial { get; set; }

        [Column(Name = "DT_INICIAL")]
        public DateTime? dtInicial { get; set; }

        [Column(Name = "DT_FINAL")]
        public DateTime? dtFinal { get; set; }

        [Column(Name = "DT_CADASTRO")]
        public DateTime? dtCadastro { get; set; }
    }
}
