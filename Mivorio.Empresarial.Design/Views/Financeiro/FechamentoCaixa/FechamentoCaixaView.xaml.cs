/*
 * Sends the cash-closing screen's two buttons to the FechamentoCaixaViewModel in DataContext:
 * closing awaits FecharCaixa, and the supply button awaits GerarSuprimento.
 */
using System.Windows;
using System.Windows.Controls;
using Mivorio.Empresarial.Design.ViewModels.Financeiro.FechamentoCaixa;

namespace Mivorio.Empresarial.Design.Views.Financeiro.FechamentoCaixa
{
    public partial class FechamentoCaixaView : UserControl
    {
        public FechamentoCaixaView()
        {
            InitializeComponent();
        }

        private FechamentoCaixaViewModel Modelo => (FechamentoCaixaViewModel)DataContext;

        private async void Fechar_Click(object sender, RoutedEventArgs e)
        {
            // The boolean FecharCaixa returns is dropped here, so a refused close, such as when no
            // register is open, produces nothing from this handler.
            await Modelo.FecharCaixa();
        }

        private async void Suprimento_Click(object sender, RoutedEventArgs e)
        {
            await Modelo.GerarSuprimento();
        }
    }
}
