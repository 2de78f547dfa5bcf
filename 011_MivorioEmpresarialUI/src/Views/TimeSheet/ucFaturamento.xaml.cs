/*
 * Code-behind for a time-sheet view. It builds the XAML elements, creates a FaturamentoViewModel
 * that receives this control, and sets that view model as the DataContext, which every binding in
 * the XAML reads from.
 */
using System.Windows;
using System.Windows.Controls;
using Mivorio.Empresarial.UI.Views.UserControls;
using Mivorio.Empresarial.UI.ViewModels.TimeSheet;
using Mivorio.Empresarial.UI.ViewModels;

namespace Mivorio.Empresarial.UI.Views.TimeSheet
{
    /// <summary>
    /// Interaction logic for ucFaturamento.xaml
    /// </summary>
    public partial class ucFaturamento
    {
        FaturamentoViewModel viewModel;

        public ucFaturamento()
        {
            InitializeComponent();

            viewModel = new FaturamentoViewModel(this);
            this.DataContext = viewModel;
        }
    }
}
