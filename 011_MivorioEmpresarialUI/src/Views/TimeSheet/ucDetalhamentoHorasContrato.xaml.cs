/*
 * Code-behind for a time-sheet view. After InitializeComponent builds the XAML elements, it
 * creates a DetalhamentoHorasContratoViewModel and passes it this control. It then makes that view
 * model the DataContext, so the XAML bindings resolve against it.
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
    /// Interaction logic for ucDetalhamentoHorasContrato.xaml
    /// </summary>
    public partial class ucDetalhamentoHorasContrato
    {
        DetalhamentoHorasContratoViewModel viewModel;

        public ucDetalhamentoHorasContrato()
        {
            InitializeComponent();

            // The view model is created only after InitializeComponent, so it receives a control
            // whose XAML elements already exist.
            viewModel = new DetalhamentoHorasContratoViewModel(this);
            this.DataContext = viewModel;
        }
    }
}
