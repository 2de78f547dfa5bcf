/*
 * The refresh button calls Atualizar on the HistoricoCaixaViewModel in DataContext; the call is
 * synchronous, so the UI thread is held until it returns.
 */
using System.Windows;
using System.Windows.Controls;
using Mivorio.Empresarial.Design.ViewModels.Financeiro.FechamentoCaixa;

namespace Mivorio.Empresarial.Design.Views.Financeiro.FechamentoCaixa
{
    public partial class HistoricoCaixaView : UserControl
    {
        public HistoricoCaixaView()
        {
            InitializeComponent();
        }

        private void Atualizar_Click(object sender, RoutedEventArgs e)
        {
            ((HistoricoCaixaViewModel)DataContext).Atualizar();
        }
    }
}
