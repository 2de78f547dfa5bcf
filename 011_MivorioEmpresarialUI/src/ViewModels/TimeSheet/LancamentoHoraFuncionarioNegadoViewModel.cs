/*
 * Loads an employee's time-sheet entries for today through the service and sums the durations of
 * those that have both a start and an end time. It then exposes that total, and the shortfall
 * against an eight-hour day, as "hh:mm" texts for the view. All of it is computed once in
 * ConfigurarUserControl, which ends by raising a change notification with a null name so the view
 * rereads every property.
 */
using System;
using System.Collections.ObjectModel;
using System.Linq;
using Mivorio.Empresarial.Dominio.ObjetosDeValor;
using Mivorio.Empresarial.UI.Views.TimeSheet;

namespace Mivorio.Empresarial.UI.ViewModels.TimeSheet
{
    /// <summary>
    /// The employee's time-sheet entries of the day (026 frmTimeSheetLancamentosFuncionarioNegado,
    /// opened over frmTimeSheet): the entries, the hours they add up to, and the hours still
    /// missing for a full working day.
    /// </summary>
    public class LancamentoHoraFuncionarioNegadoViewModel : BaseViewModel<Dominio.Entidades.TimeSheet.TimeSheet, Servico.TimeSheet.Timesheet>
    {
        /// <summary>
        /// The reference day length that the missing hours are measured against, e.g. a total of
        /// 6:30 leaves 01:30.
        /// </summary>
        public static readonly TimeSpan JornadaDiaria = TimeSpan.FromHours(8);

        public LancamentoHoraFuncionarioNegadoViewModel(ucLancamentosHoraFuncionarioNegado userControl) : base(userControl)
        {
        }

        /// <summary>
        /// Taken from the fourth parameter, or null when only three are passed; nothing here calls
        /// into it.
        /// </summary>
        public object formularioTimeSheet { get; private set; }

        public ObservableCollection<Dominio.Entidades.TimeSheet.TimeSheet> lancamentos { get; private set; } = new ObservableCollection<Dominio.Entidades.TimeSheet.TimeSheet>();

        public string horas { get; private set; }

        public string horasFaltantes { get; private set; }

        /// <summary>parametros: company, branch, employee and the time-sheet form that opened this one.</summary>
        public override void ConfigurarUserControl(ConfiguracaoPesquisa configuracaoPesquisa, PermissaoUsuario permissoesUsuario, params object[] parametros)
        {
            base.ConfigurarUserControl(configuracaoPesquisa, permissoesUsuario, parametros);
            var empresa = Convert.ToInt32(parametros[0]);
            var filial = Convert.ToInt32(parametros[1]);
            var funcionario = Convert.ToInt32(parametros[2]);
            formularioTimeSheet = parametros.Length > 3 ? parametros[3] : null;

            lancamentos = new ObservableCollection<Dominio.Entidades.TimeSheet.TimeSheet>(servico.BuscarLancamentosFuncionario(empresa, filial, funcionario, DateTime.Today));
            // Entries missing either time are skipped, not counted as zero; e.g. 08:00–12:00 plus
            // 13:00–14:30 add up to 5h30m.
            var total = lancamentos.Where(l => l.hrInicio != null && l.hrFim != null).Aggregate(TimeSpan.Zero, (soma, l) => soma + (l.hrFim.Value - l.hrInicio.Value));
            horas = FormatarHoras(total);
            // Clamped at zero so a day of more than eight hours shows 00:00 missing rather than a
            // negative span.
            horasFaltantes = FormatarHoras(total < JornadaDiaria ? JornadaDiaria - total : TimeSpan.Zero);
            OnPropertyChanged(null);
        }

        private static string FormatarHoras(TimeSpan tempo)
        {
            // Truncated TotalHours instead of Hours, so spans of a day or more keep counting, e.g.
            // 26h15m formats as 26:15 and 5h30m as 05:30.
            return $"{(int)tempo.TotalHours:00}:{tempo.Minutes:00}";
        }
    }
}
