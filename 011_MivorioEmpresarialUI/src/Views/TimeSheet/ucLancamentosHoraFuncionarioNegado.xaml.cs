/*
 * Code-behind for a time-sheet view. After the XAML elements are built, it creates a
 * LancamentoHoraFuncionarioNegadoViewModel, passing this control. It then assigns the view model
 * as the DataContext, so every binding in the control's XAML resolves against it.
 */
using System.Windows;
using System.Windows.Controls;
using Mivorio.Empresarial.UI.Views.UserControls;
using Mivorio.Empresarial.UI;
using Mivorio.Empresarial.UI.ViewModels.TimeSheet;
using Mivorio.Empresarial.UI.ViewModels;

namespace Mivorio.Empresarial.UI.Views.TimeSheet
{
    /// <summary>
    /// Interaction logic for ucLancamentosHoraFuncionarioNegado.xaml
    /// </summary>
    public partial class ucLancamentosHoraFuncionarioNegado
    {
        LancamentoHoraFuncionarioNegadoViewModel viewModel;

        public ucLancamentosHoraFuncionarioNegado()
        {
            InitializeComponent();

            viewModel = new LancamentoHoraFuncionarioNegadoViewModel(this);
            this.DataContext = viewModel;
        }
    }
}
