/*
 * Wraps a search user control's own view model. On construction it configures that view model
 * through reflection for the runtime type in config.tipo. It then forwards each selection to its
 * own subscribers and closes the window that hosts the control.
 */
using System.Collections;
using System.Reflection;
using System.Windows;
using Mivorio.Empresarial.Dominio.ObjetosDeValor;
using Mivorio.Empresarial.Repositorio;
using Mivorio.Empresarial.UI.Views;

namespace Mivorio.Empresarial.UI.ViewModels.Pesquisa
{
    public sealed class PesquisaViewModel
    {
        #region Atributos
        private ViewModels.PesquisaViewModel vmPesquisa;

        #endregion

        #region Construtor de Instancias
        public PesquisaViewModel(ucPesquisa ucPesquisa, ConfiguracaoPesquisa config)
        {
            vmPesquisa = ucPesquisa.DataContext as ViewModels.PesquisaViewModel;
            // GetMethod finds the overload that takes only a ConfiguracaoPesquisa, and
            // MakeGenericMethod binds it to config.tipo, so the searched type is chosen at
            // runtime.
            vmPesquisa.GetType()
                      .GetMethod("ConfigurarUserControl",new[]{typeof(ConfiguracaoPesquisa)})
                      .MakeGenericMethod(config.tipo)
                      .Invoke(vmPesquisa, new object[] { config });
            vmPesquisa.SelectionChanged += item =>
            {
                if (SelectionChanged != null) SelectionChanged(item);

                // The window closes only after the subscribers have run, so handlers still see it
                // open.
                Window.GetWindow(ucPesquisa).Close();
            };
        }
        #endregion

        #region Eventos
        public delegate void SelectionChangedHandler(IList item);

        public event SelectionChangedHandler SelectionChanged;
        #endregion
    }
}
