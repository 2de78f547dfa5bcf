using System.Windows.Controls;
using System.Windows.Input;

namespace Mivorio.Empresarial.UI.Views
{
    /// <summary>
    /// The search list: a text filter over the rows of the configured type; a double click or Enter
    /// hands the selected rows to the view model (ViewModels.PesquisaViewModel).
    /// </summary>
    public partial class ucPesquisa : UserControl
    {
        public ucPesquisa()
        {
            InitializeComponent();
            DataContext = new ViewModels.PesquisaViewModel();
        }

        private void OnDgPesquisaMouseDoubleClick(object sender, MouseButtonEventArgs e)
        {
            ((ViewModels.PesquisaViewModel)DataContext).Selecionar(dgPesquisa.SelectedItems);
        }

        private void OnDgPesquisaPreviewKeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key != Key.Return)
                return;
            e.Handled = true;
            ((ViewModels.PesquisaViewModel)DataContext).Selecionar(dgPesquisa.SelectedItems);
        }
    }
}
