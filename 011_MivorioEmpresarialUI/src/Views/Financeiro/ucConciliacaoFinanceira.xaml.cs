/*
 * WPF user control that builds its ConciliacaoFinanceiraViewModel, handing that view model the
 * control itself, and sets it as the data context for bindings.
 */
using System.Windows.Controls;

namespace Mivorio.Empresarial.UI.Views.Financeiro
{
    public partial class ucConciliacaoFinanceira : UserControl
    {
        private Mivorio.Empresarial.UI.ViewModels.Financeiro.ConciliacaoFinanceiraViewModel viewModel;
        public ucConciliacaoFinanceira()
        {
            InitializeComponent();
            // Comes after InitializeComponent so the view model gets a control whose XAML elements
            // already exist.
            viewModel = new Mivorio.Empresarial.UI.ViewModels.Financeiro.ConciliacaoFinanceiraViewModel(this);
            DataContext = viewModel;
        }
    }
}
