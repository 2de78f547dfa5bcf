/*
 * Code-behind for a time-sheet view. It builds its XAML, creates a HistoricoViewModel that
 * receives this control, and makes the view model the DataContext so the declared bindings have a
 * source.
 */
using System.Windows;
using System.Windows.Controls;
using Mivorio.Empresarial.UI.Views.UserControls;
using Mivorio.Empresarial.UI.ViewModels.TimeSheet;
using Mivorio.Empresarial.UI.ViewModels;

namespace Mivorio.Empresarial.UI.Views.TimeSheet
{
    /// <summary>
    /// Interaction logic for ucHistorico.xaml
    /// </summary>
    public partial class ucHistorico
    {
        HistoricoViewModel viewModel;

        public ucHistorico()
        {
            InitializeComponent();

            viewModel = new HistoricoViewModel(this);
            this.DataContext = viewModel;
        }
    }
}
