/*
 * Reads the product code and an optional price typed on the price-table screen and passes them to
 * TabelaPrecoViewModel.IncluirProduto, clearing both boxes only when the view model accepts the
 * item.
 */
using System.Windows;
using System.Windows.Controls;
using Mivorio.Empresarial.Design.ViewModels.Estoque.TabelaPreco;

namespace Mivorio.Empresarial.Design.Views.Estoque.TabelaPreco
{
    public partial class TabelaPrecoView : UserControl
    {
        public TabelaPrecoView()
        {
            InitializeComponent();
        }

        /// <summary>An empty price includes the product at its sale price.</summary>
        private void Incluir_Click(object sender, RoutedEventArgs e)
        {
            // A code that is not an integer, an empty box included, ends the click with no call
            // and no message.
            if (!int.TryParse(Produto.Text, out var material))
                return;
            // Text that does not parse becomes null, so letters in the price box are treated like
            // an empty one.
            decimal? valor = decimal.TryParse(Valor.Text, out var informado) ? informado : (decimal?)null;
            if (((TabelaPrecoViewModel)DataContext).IncluirProduto(material, valor))
            {
                Produto.Clear();
                Valor.Clear();
            }
        }
    }
}
