/*
 * Window that takes a search configuration and binds to a PesquisaViewModel built from that
 * configuration and its ucPesquisa element.
 */
using Mivorio.Empresarial.Dominio.ObjetosDeValor;
using Mivorio.Empresarial.UI.ViewModels.Pesquisa;
using System.Windows;

namespace Mivorio.Empresarial.UI.Views.Pesquisa
{
    public partial class PesquisaView : Window
    {
        public PesquisaView(ConfiguracaoPesquisa config)
        {
            InitializeComponent();
            // ucPesquisa is only assigned by InitializeComponent, so this must follow it.
            DataContext = new PesquisaViewModel(ucPesquisa, config);
        }
    }
}
