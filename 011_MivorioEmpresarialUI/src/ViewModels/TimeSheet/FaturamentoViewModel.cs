/*
 * Searches the entries to bill for the filter's company, branch and criteria, then totals their
 * hours and value. The host passes the company and branch to ConfigurarUserControl. A search runs
 * from the menu command or F4, and the form closes from the menu or Esc. The control sits inside a
 * Windows Forms Form through an ElementHost, and ObterFormulario walks up to that Form to close
 * it.
 */
using System;
using System.Collections.ObjectModel;
using System.Linq;
using System.Windows;
using System.Windows.Input;
using System.Windows.Interop;
using Mivorio.Empresarial.Dominio.ObjetosDeValor.TimeSheet;
using Mivorio.Empresarial.UI.Resources.Helpers;
using Mivorio.Empresarial.UI.Views.TimeSheet;

namespace Mivorio.Empresarial.UI.ViewModels.TimeSheet
{
    /// <summary>
    /// Time-sheet billing (026 frmTimeSheetFaturamento): the billable entries of a client or
    /// contract in a period, with their hours and value.
    /// </summary>
    public class FaturamentoViewModel : Caliburn.Micro.PropertyChangedBase
    {
        private readonly ucFaturamento userControl;

        public FaturamentoViewModel(ucFaturamento userControl)
        {
            this.userControl = userControl;
            objeto = new FiltroFaturamentoContratos();
            servico = new Servico.TimeSheet.Timesheet();
        }

        public FiltroFaturamentoContratos objeto { get; set; }

        public Servico.TimeSheet.Timesheet servico { get; set; }

        public ObservableCollection<Dominio.Entidades.TimeSheet.TimeSheet> registros { get; private set; } = new ObservableCollection<Dominio.Entidades.TimeSheet.TimeSheet>();

        public string totalHoras { get; private set; }

        public decimal valorTotal { get; private set; }

        /// <summary>parametros: company and branch.</summary>
        public void ConfigurarUserControl(params object[] parametros)
        {
            objeto.cdEmpresa = Convert.ToInt32(parametros[0]);
            objeto.cdFilial = Convert.ToInt32(parametros[1]);
            // An empty name refreshes every bound property.
            NotifyOfPropertyChange(string.Empty);
        }

        /// <summary>
        /// Each read of these properties returns a new Command.
        /// </summary>
        public ICommand OnMenuPesquisarCommand => new Command(e => Pesquisar());

        public ICommand OnMenuFecharCommand => new Command(e => ObterFormulario()?.Close());

        /// <summary>F4 searches, Esc closes the form (a WPF KeyEventArgs or a Windows Forms key code).</summary>
        public virtual void OnKeyDown(object e)
        {
            // When the argument is not a WPF KeyEventArgs, it is unboxed as an int virtual-key
            // code and converted to a WPF Key.
            var key = (e as KeyEventArgs)?.Key ?? KeyInterop.KeyFromVirtualKey((int)e);
            if (key == Key.Escape)
                ObterFormulario()?.Close();
            else if (key == Key.F4)
                Pesquisar();
        }

        private void Pesquisar()
        {
            registros = new ObservableCollection<Dominio.Entidades.TimeSheet.TimeSheet>(servico.BuscarLancamentosFaturar(objeto));
            // Only entries with both a start and an end time count; each one contributes end minus
            // start.
            var tempos = registros.Where(r => r.hrInicio != null && r.hrFim != null).Select(r => r.hrFim.Value - r.hrInicio.Value).ToList();
            var total = tempos.Aggregate(TimeSpan.Zero, (soma, t) => soma + t);
            // Total hours are not wrapped at 24: 25 h 30 min gives "25:30".
            totalHoras = $"{(int)total.TotalHours:00}:{total.Minutes:00}";
            // Each entry adds its detail's hourly value times its hours; 90 minutes at 100 adds
            // 150.
            valorTotal = registros.Where(r => r.hrInicio != null && r.hrFim != null).Sum(r => r.vlContratoDetalhamentoHoras * (decimal)(r.hrFim.Value - r.hrInicio.Value).TotalHours);
            NotifyOfPropertyChange(string.Empty);
            // The totals are published before the warning, so an empty search also clears the grid
            // and resets the totals to zero.
            if (registros.Count == 0)
                MessageBox.Show("Nenhum lançamento a faturar encontrado.", "Atenção", MessageBoxButton.OK, MessageBoxImage.Exclamation);
        }

        private System.Windows.Forms.Form ObterFormulario()
        {
            // Returns null when the control is not in a window or its host is not an ElementHost
            // inside a Form.
            if (PresentationSource.FromVisual(userControl) is HwndSource fonte)
                return (System.Windows.Forms.Control.FromChildHandle(fonte.Handle) as System.Windows.Forms.Integration.ElementHost)?.Parent as System.Windows.Forms.Form;
            return null;
        }
    }
}
