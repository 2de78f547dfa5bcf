/*
 * Payments screen code-behind: it parses the typed form code, value and optional wallet, passes
 * them to PagamentosViewModel, deletes the grid's selected payment by its Codigo, and forwards
 * automatic generation and closing.
 */
using System.Windows;
using System.Windows.Controls;
using Mivorio.Empresarial.Design.ViewModels;
using Mivorio.Empresarial.Entities.Faturamento;

namespace Mivorio.Empresarial.Design.Views
{
    public partial class PagamentosView : UserControl
    {
        public PagamentosView()
        {
            InitializeComponent();
        }

        private PagamentosViewModel Modelo => (PagamentosViewModel)DataContext;

        private void Adicionar_Click(object sender, RoutedEventArgs e)
        {
            // Both the form code and the value must parse, or the click ends without a call;
            // decimal.TryParse uses the current culture, so the decimal separator follows the
            // machine's settings.
            if (!int.TryParse(Forma.Text, out var forma) || !decimal.TryParse(Valor.Text, out var valor))
                return;
            int? carteira = int.TryParse(Carteira.Text, out var codigoCarteira) ? codigoCarteira : (int?)null;
            // Only the value box is cleared on success, so the same form and wallet stay filled in
            // for the next payment.
            if (Modelo.AdicionarPagamento(forma, carteira, valor))
                Valor.Clear();
        }

        private void Excluir_Click(object sender, RoutedEventArgs e)
        {
            // When nothing is selected, or the row is not a Pagamento, nothing is deleted.
            if (Pagamentos.SelectedItem is Pagamento pagamento)
                Modelo.ExcluirPagamento(pagamento.Codigo);
        }

        private void Gerar_Click(object sender, RoutedEventArgs e)
        {
            Modelo.GerarPagamentoAutomaticamente();
        }

        private async void Fechar_Click(object sender, RoutedEventArgs e)
        {
            await Modelo.Fechar();
        }
    }
}
