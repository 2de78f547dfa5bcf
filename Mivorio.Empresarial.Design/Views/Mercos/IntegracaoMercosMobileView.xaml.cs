/*
 * Code-behind for the mobile integration screen: the button runs Integrar on the
 * IntegracaoMercosMobileViewModel in DataContext and stays disabled until the run ends.
 */
using System.Windows;
using System.Windows.Controls;
using Mivorio.Empresarial.Design.ViewModels.Mercos;

namespace Mivorio.Empresarial.Design.Views.Mercos
{
    public partial class IntegracaoMercosMobileView : UserControl
    {
        public IntegracaoMercosMobileView()
        {
            InitializeComponent();
        }

        private IntegracaoMercosMobileViewModel Modelo => (IntegracaoMercosMobileViewModel)DataContext;

        private async void Integrar_Click(object sender, RoutedEventArgs e)
        {
            // Turning the button off before the await blocks overlapping runs, and the finally
            // re-enables it even if Integrar throws.
            Integrar.IsEnabled = false;
            try
            {
                await Modelo.Integrar();
            }
            finally
            {
                Integrar.IsEnabled = true;
            }
        }
    }
}
