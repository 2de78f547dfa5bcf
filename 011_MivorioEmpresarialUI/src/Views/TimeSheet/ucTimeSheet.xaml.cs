/*
 * Code-behind for the main time-sheet view. It builds the XAML elements, then creates a
 * TimeSheetViewModel that receives this control. That view model is set as the DataContext, so the
 * bindings declared in the XAML resolve against it.
 */
using System.Windows;
using System.Windows.Controls;
using Mivorio.Empresarial.UI.Views.UserControls;
using Mivorio.Empresarial.UI.ViewModels.TimeSheet;
using Mivorio.Empresarial.UI.ViewModels;

namespace Mivorio.Empresarial.UI.Views.TimeSheet
{
    /// <summary>
    /// Interaction logic for ucTimeSheet.xaml
    /// </summary>
    public partial class ucTimeSheet
    {
        TimeSheetViewModel viewModel;

        public ucTimeSheet()
        {
            InitializeComponent();

            viewModel = new TimeSheetViewModel(this);
            this.DataContext = viewModel;
        }

        private void ucComboBox_Loaded(object sender, RoutedEventArgs e)
        {

        }
    }
}
