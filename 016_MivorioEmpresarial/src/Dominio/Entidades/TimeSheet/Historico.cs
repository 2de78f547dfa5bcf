using System;
using System.Data.Linq.Mapping;

namespace Mivorio.Empresarial.Dominio.Entidades.TimeSheet
{
    /// <summary>
    /// A time-sheet history (TBL_TIMESHEET_HISTORICO): the description of the work, whether it asks
    /// for a complementary text, and whether it is for foreign contracts.
    /// </summary>
    [Table(Name = "TBL_TIMESHEET_HISTORICO")]
    public class Historico
    {
        [Column(Name = "ID", IsPrimaryKey = true, IsDbGenerated = true)]
        public int? id { get; set; }

        [Column(Name = "DS_DESCRICAO")]
        public string dsDescricao { get; set; }

        [Column(Name = "X_OBRIGA_DESCRICAO_COMPLEMENTAR")]
        public bool xObrigaDescricaoComplementar { get; set; }

        [Column(Name = "X_ESTRANGEIRO")]
        public bool xEstrangeiro { get; set; }

        [Column(Name = "DT_CADASTRO")]
        public DateTime? dtCadastro { get; set; }

        [Column(Name = "DT_ATUALIZACAO")]
        public DateTime? dtAtualizacao { get; set; }
    }
}
