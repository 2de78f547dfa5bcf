/*
 * Code-behind for a time-sheet view. After InitializeComponent, it creates a
 * HorasContratoViewModel with this control as its argument and sets it as the DataContext that the
 * XAML bindings read.
 */
using System.Windows;
using System.Windows.Controls;
using Mivorio.Empresarial.UI.Views.UserControls;
using Mivorio.Empresarial.UI.ViewModels.TimeSheet;
using Mivorio.Empresarial.UI.ViewModels;

namespace Mivorio.Empresarial.UI.Views.TimeSheet
{
    /// <summary>
    /// Interaction logic for ucHorasContrato.xaml
    /// </summary>
    public partial class ucHorasContrato
    {
        HorasContratoViewModel viewModel;

        public ucHorasContrato()
        {
            InitializeComponent();

            viewModel = new HorasContratoViewModel(this);
            this.DataContext = viewModel;
        }
    }
}
