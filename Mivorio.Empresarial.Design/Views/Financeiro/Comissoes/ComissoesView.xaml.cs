/*
 * The search button calls Pesquisar on the ComissoesViewModel in DataContext; the view passes no
 * arguments, so the filters come from the view model's own properties.
 */
using System.Windows;
using System.Windows.Controls;
using Mivorio.Empresarial.Design.ViewModels.Financeiro.Comissoes;

namespace Mivorio.Empresarial.Design.Views.Financeiro.Comissoes
{
    public partial class ComissoesView : UserControl
    {
        public ComissoesView()
        {
            InitializeComponent();
        }

        private void Pesquisar_Click(object sender, RoutedEventArgs e)
        {
            ((ComissoesViewModel)DataContext).Pesquisar();
        }
    }
}
