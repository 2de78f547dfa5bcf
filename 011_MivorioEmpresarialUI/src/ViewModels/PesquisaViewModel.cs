using System;
using System.Collections;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.Linq;
using Mivorio.Empresarial.Dominio.ObjetosDeValor;

namespace Mivorio.Empresarial.UI.ViewModels
{
    /// <summary>
    /// The search list (ucPesquisa, 026 frmPesquisa): the rows of T from its mapped table restricted
    /// by the configuration's SQL condition, narrowed by a text; the chosen rows are handed on by
    /// SelectionChanged.
    /// </summary>
    public class PesquisaViewModel : Caliburn.Micro.PropertyChangedBase
    {
        private List<object> registros = new List<object>();
        private string _textoPesquisa;

        public delegate void SelectionChangedHandler(IList itens);

        public event SelectionChangedHandler SelectionChanged;

        public ConfiguracaoPesquisa configuracaoPesquisa { get; private set; }

        public ObservableCollection<object> itens { get; } = new ObservableCollection<object>();

        public IList itensSelecionados { get; private set; }

        /// <summary>Keeps the rows with a column whose value contains the text (any case).</summary>
        public string textoPesquisa
        {
            get { return _textoPesquisa; }
            set
            {
                _textoPesquisa = value;
                Filtrar();
                NotifyOfPropertyChange(nameof(textoPesquisa));
            }
        }

        public void ConfigurarUserControl<T>(ConfiguracaoPesquisa configuracao) where T : class
        {
            configuracaoPesquisa = configuracao;
            registros = new Repositorio.RepositorioBase().BuscarTodosPorQueryGerador<T>(configuracao.filtro).Cast<object>().ToList();
            Filtrar();
        }

        /// <summary>Hands on the selected rows; an empty selection is ignored.</summary>
        public void Selecionar(IList selecionados)
        {
            if (selecionados == null || selecionados.Count == 0)
                return;
            itensSelecionados = selecionados.Cast<object>().ToList();
            SelectionChanged?.Invoke(itensSelecionados);
        }

        private void Filtrar()
        {
            itens.Clear();
            foreach (var registro in registros.Where(Contem))
                itens.Add(registro);
        }

        private bool Contem(object registro)
        {
            if (string.IsNullOrWhiteSpace(textoPesquisa))
                return true;
            return registro.GetType().GetProperties().Select(p => p.GetValue(registro, null)?.ToString())
                .Any(v => v != null && v.IndexOf(textoPesquisa.Trim(), StringComparison.OrdinalIgnoreCase) >= 0);
        }
    }
}
