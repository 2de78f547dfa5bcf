/*
 * Sends the notice's two buttons to the ReformaTributariaInformacaoViewModel in DataContext:
 * Aceitar and Fechar are each awaited there, and the view does no work of its own.
 */
using System.Windows;
using System.Windows.Controls;
using Mivorio.Empresarial.Design.ViewModels.EContador;

namespace Mivorio.Empresarial.Design.Views.EContador
{
    public partial class ReformaTributariaInformacaoView : UserControl
    {
        public ReformaTributariaInformacaoView()
        {
            InitializeComponent();
        }

        private ReformaTributariaInformacaoViewModel Modelo => (ReformaTributariaInformacaoViewModel)DataContext;

        /// <summary>
        /// As an async void handler, an exception from Aceitar has no caller to return to and is
        /// raised on the UI thread's context.
        /// </summary>
        private async void Aceitar_Click(object sender, RoutedEventArgs e)
        {
            await Modelo.Aceitar();
        }

        private async void Fechar_Click(object sender, RoutedEventArgs e)
        {
            await Modelo.Fechar();
        }
    }
}
