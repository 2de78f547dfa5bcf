/*
 * Holds the filter of the time-sheet billing and entry-check reports and turns it into a
 * record-selection formula over the SEL_TIMESHEET view. ConfigurarUserControl fills company,
 * branch, report kind, period and user from positional parameters. The menu command or F6 calls
 * Executar, which rejects an incomplete period, stores the formula in sql, notifies the view and
 * raises ExecutaRelatorio. Esc or the close command find the Windows Forms form hosting this WPF
 * control and close it.
 */
using System;
using System.Collections.ObjectModel;
using System.Globalization;
using System.Text;
using System.Windows;
using System.Windows.Input;
using System.Windows.Interop;
using Mivorio.Empresarial.Dominio.ObjetosDeValor.TimeSheet;
using Mivorio.Empresarial.UI.Resources.Helpers;
using Mivorio.Empresarial.UI.Views.TimeSheet;

namespace Mivorio.Empresarial.UI.ViewModels.TimeSheet
{
    /// <summary>
    /// The filter of the time-sheet reports (026 frmTimeSheetRelFaturamentoContratos and
    /// frmTimeSheetRelConferenciaLancamentos): Executar (or F6) builds the report's selection
    /// formula in sql and raises ExecutaRelatorio, on which the form prints.
    /// </summary>
    public class RelFaturamentoContratosViewModel : Caliburn.Micro.PropertyChangedBase
    {
        /// <summary>
        /// Prefix of every field reference in the formula, written as {SEL_TIMESHEET.FIELD}.
        /// </summary>
        public const string Visao = "SEL_TIMESHEET";

        private readonly ucRelFaturamentoContratos userControl;

        public delegate void ExecutaRelatorioHandler(object item);

        public event ExecutaRelatorioHandler ExecutaRelatorio;

        public RelFaturamentoContratosViewModel(ucRelFaturamentoContratos userControl)
        {
            this.userControl = userControl;
            objeto = new FiltroFaturamentoContratos();
            // The list order is what gives indiceModelo its meaning: position 0 is the analytic
            // entry, 1 the synthetic.
            itensModelo = new ObservableCollection<object> { new { Descricao = "Analítico" }, new { Descricao = "Sintético" } };
        }

        public FiltroFaturamentoContratos objeto { get; set; }

        public ObservableCollection<object> itensModelo { get; set; }

        /// <summary>0 analytic, 1 synthetic (026 X_Sintetico_Relatorios).</summary>
        public int indiceModelo { get; set; }

        /// <summary>0 contract billing, 1 entry check.</summary>
        public int tipoRelatorio { get; private set; }

        public int codigoUsuario { get; private set; }

        public string sql { get; private set; }

        /// <summary>parametros: company, branch, report kind, period start and end (texts), user.</summary>
        public void ConfigurarUserControl(params object[] parametros)
        {
            objeto.cdEmpresa = Convert.ToInt32(parametros[0]);
            objeto.cdFilial = Convert.ToInt32(parametros[1]);
            tipoRelatorio = Convert.ToInt32(parametros[2]);
            // Dates arrive as text; an empty or unparseable value leaves the date null, which
            // Executar then rejects with a message.
            objeto.dtInicial = LerData(parametros[3]);
            objeto.dtFinal = LerData(parametros[4]);
            codigoUsuario = Convert.ToInt32(parametros[5]);
            // An empty property name tells listeners that all properties changed.
            NotifyOfPropertyChange(string.Empty);
        }

        /// <summary>
        /// A new Command is built on each read of the property, and it ignores its parameter.
        /// </summary>
        public ICommand OnMenuExecutarCommand => new Command(e => Executar());

        public ICommand OnMenuFecharCommand => new Command(e => ObterFormulario()?.Close());

        /// <summary>F6 runs the report, Esc closes the form.</summary>
        public virtual void OnKeyDown(object e)
        {
            // Accepts either a WPF KeyEventArgs or a raw virtual-key code boxed as an int, e.g.
            // 0x75 maps to Key.F6; any other object makes the int cast throw.
            var key = (e as KeyEventArgs)?.Key ?? KeyInterop.KeyFromVirtualKey((int)e);
            if (key == Key.Escape)
                ObterFormulario()?.Close();
            else if (key == Key.F6)
                Executar();
        }

        private void Executar()
        {
            if (objeto.dtInicial == null || objeto.dtFinal == null)
            {
                MessageBox.Show("Informe o período do relatório.", "Atenção", MessageBoxButton.OK, MessageBoxImage.Exclamation);
                return;
            }
            // The formula is built only after both dates are known, because MontarFormula reads
            // .Value on them.
            sql = MontarFormula();
            NotifyOfPropertyChange(nameof(sql));
            // The handler is given the filter object; the formula itself is only reachable through
            // the sql property.
            ExecutaRelatorio?.Invoke(objeto);
        }

        /// <summary>The report's record selection: company, branch, period and each code chosen.</summary>
        private string MontarFormula()
        {
            // Example: company 1, branch 2, 1 to 31 January 2024 and contract 5 give
            // {SEL_TIMESHEET.CD_EMPRESA} = 1 AND {SEL_TIMESHEET.CD_FILIAL} = 2 AND
            // {SEL_TIMESHEET.DT_LANCAMENTO} >= Date(2024,1,1) AND {SEL_TIMESHEET.DT_LANCAMENTO} <=
            // Date(2024,1,31) AND {SEL_TIMESHEET.CD_CONTRATO} = 5.
            var formula = new StringBuilder()
                .Append($"{{{Visao}.CD_EMPRESA}} = {objeto.cdEmpresa} AND {{{Visao}.CD_FILIAL}} = {objeto.cdFilial}")
                .Append($" AND {{{Visao}.DT_LANCAMENTO}} >= {DataFormula(objeto.dtInicial.Value)} AND {{{Visao}.DT_LANCAMENTO}} <= {DataFormula(objeto.dtFinal.Value)}");
            void Codigo(string coluna, int? valor)
            {
                // A null, zero or negative code adds no condition, so an empty field leaves that
                // column unrestricted.
                if (valor != null && valor > 0)
                    formula.Append($" AND {{{Visao}.{coluna}}} = {valor}");
            }
            Codigo("CD_CONTRATO", objeto.cdContrato);
            Codigo("CD_FUNCIONARIO", objeto.cdFuncionario);
            Codigo("CD_ENTIDADE", objeto.cdEntidade);
            Codigo("CD_DEPARTAMENTO", objeto.cdDepartamento);
            Codigo("CD_RESPONSAVEL", objeto.cdResponsavel);
            Codigo("CD_SERVICO", objeto.cdServico);
            return formula.ToString();
        }

        private static string DataFormula(DateTime data)
        {
            // Month and day are not zero-padded, e.g. 5 February 2024 becomes Date(2024,2,5).
            return $"Date({data.Year},{data.Month},{data.Day})";
        }

        private static DateTime? LerData(object valor)
        {
            // Parsed in Brazilian culture after trimming, so "05/02/2024" means 5 February.
            return DateTime.TryParse(Convert.ToString(valor)?.Trim(), new CultureInfo("pt-BR"), DateTimeStyles.None, out var data) ? data : (DateTime?)null;
        }

        private System.Windows.Forms.Form ObterFormulario()
        {
            // The control sits inside an ElementHost: the handle of its HWND source leads back to
            // that host, whose Parent is the form. The method returns null when the control is not
            // shown or the host's parent is not a Form.
            if (PresentationSource.FromVisual(userControl) is HwndSource fonte)
                return (System.Windows.Forms.Control.FromChildHandle(fonte.Handle) as System.Windows.Forms.Integration.ElementHost)?.Parent as System.Windows.Forms.Form;
            return null;
        }
    }
}
