/*
 * Code-behind for a time-sheet view. Once InitializeComponent has run, it creates a
 * FechamentoPeriodoViewModel with a reference to this control. It then assigns that view model as
 * the DataContext that the XAML bindings resolve against.
 */
using System.Windows;
using System.Windows.Controls;
using Mivorio.Empresarial.UI.Views.UserControls;
using Mivorio.Empresarial.UI.ViewModels.TimeSheet;
using Mivorio.Empresarial.UI.ViewModels;

namespace Mivorio.Empresarial.UI.Views.TimeSheet
{
    /// <summary>
    /// Interaction logic for ucFechamentoPeriodo.xaml
    /// </summary>
    public partial class ucFechamentoPeriodo
    {
        FechamentoPeriodoViewModel viewModel;

        public ucFechamentoPeriodo()
        {
            InitializeComponent();

            viewModel = new FechamentoPeriodoViewModel(this);
            this.DataContext = viewModel;
        }
    }
}
