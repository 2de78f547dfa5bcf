/*
 * Code-behind for a time-sheet view. It runs InitializeComponent, then creates a
 * RelFaturamentoContratosViewModel that is given this control. That view model becomes the
 * DataContext behind the XAML bindings.
 */
using System.Windows;
using System.Windows.Controls;
using Mivorio.Empresarial.UI.Views.UserControls;
using Mivorio.Empresarial.UI.ViewModels.TimeSheet;
using Mivorio.Empresarial.UI.ViewModels;

namespace Mivorio.Empresarial.UI.Views.TimeSheet
{
    /// <summary>
    /// Interaction logic for ucRelFaturamentoContratos.xaml
    /// </summary>
    public partial class ucRelFaturamentoContratos
    {
        RelFaturamentoContratosViewModel viewModel;

        public ucRelFaturamentoContratos()
        {
            InitializeComponent();

            viewModel = new RelFaturamentoContratosViewModel(this);
            this.DataContext = viewModel;
        }
    }
}
