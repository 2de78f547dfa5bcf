/*
 * Code-behind for the integration screen: the button runs Integrar on the
 * IntegracaoApiSynViewModel held in DataContext, so the DataContext must be that view model before
 * the first click.
 */
using System.Windows;
using System.Windows.Controls;
using Mivorio.Empresarial.Design.ViewModels.Arquivos;

namespace Mivorio.Empresarial.Design.Views.Arquivos
{
    public partial class IntegracaoApiSynView : UserControl
    {
        public IntegracaoApiSynView()
        {
            InitializeComponent();
        }

        private IntegracaoApiSynViewModel Modelo => (IntegracaoApiSynViewModel)DataContext;

        private async void Integrar_Click(object sender, RoutedEventArgs e)
        {
            // Disabling the button before the await stops a second click from starting another run
            // while one is in flight, and the finally turns it back on even when Integrar throws.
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
