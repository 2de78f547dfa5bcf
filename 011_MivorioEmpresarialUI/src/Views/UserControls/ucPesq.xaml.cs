/*
 * A lookup field. F4 or the search button opens a modal search window for the type in Tipo,
 * restricted by Filtro, and the first row the window reports becomes SelectedItem. The field's
 * text is then set to that row's primary-key value, found through LINQ to SQL Column attributes,
 * and SelectionChangedCommand runs with the row. Leaving the field with blank text while a row is
 * selected clears the selection the same way and passes null to the command.
 */
using System;
using System.Linq;
using System.Windows;
using System.Windows.Input;
using Mivorio.Empresarial.Dominio.ObjetosDeValor;
using Mivorio.Empresarial.UI.Views.Pesquisa;

namespace Mivorio.Empresarial.UI.Views.UserControls
{
    /// <summary>
    /// A code field with a search button (or F4): the search window lists the rows of Tipo matching
    /// Filtro; the chosen row becomes SelectedItem, its key the field's text, and is handed to
    /// SelectionChangedCommand. Clearing the code hands on null.
    /// </summary>
    public partial class ucPesq : UserControlBase
    {
        /// <summary>
        /// Besides storing the dependency-property value, the setter raises OnPropertyChanged by
        /// name for INotifyPropertyChanged listeners.
        /// </summary>
        public override string Text
        {
            get { return (string)GetValue(TextProperty); }
            set
            {
                SetValue(TextProperty, value);
                OnPropertyChanged("Text");
            }
        }

        public static readonly DependencyProperty TipoProperty =
            DependencyProperty.Register("Tipo", typeof(Type), typeof(ucPesq), new PropertyMetadata(null));

        public Type Tipo
        {
            get { return (Type)GetValue(TipoProperty); }
            set { SetValue(TipoProperty, value); }
        }

        public static readonly DependencyProperty FiltroProperty =
            DependencyProperty.Register("Filtro", typeof(string), typeof(ucPesq), new PropertyMetadata(string.Empty));

        public string Filtro
        {
            get { return (string)GetValue(FiltroProperty); }
            set { SetValue(FiltroProperty, value); }
        }

        /// <summary>
        /// Two-way by default, so a binding on SelectedItem writes the chosen row back to its
        /// source without setting Mode.
        /// </summary>
        public static readonly DependencyProperty SelectedItemProperty =
            DependencyProperty.Register("SelectedItem", typeof(object), typeof(ucPesq), new FrameworkPropertyMetadata(null, FrameworkPropertyMetadataOptions.BindsTwoWayByDefault));

        public object SelectedItem
        {
            get { return GetValue(SelectedItemProperty); }
            set { SetValue(SelectedItemProperty, value); }
        }

        public static readonly DependencyProperty SelectionChangedCommandProperty =
            DependencyProperty.Register("SelectionChangedCommand", typeof(ICommand), typeof(ucPesq), new PropertyMetadata(null));

        public ICommand SelectionChangedCommand
        {
            get { return (ICommand)GetValue(SelectionChangedCommandProperty); }
            set { SetValue(SelectionChangedCommandProperty, value); }
        }

        public ucPesq()
        {
            InitializeComponent();
        }

        private void OnGotFocus(object sender, RoutedEventArgs e)
        {
            // Focus given to the control as a whole is passed on to the inner code box.
            txtCodigo.Focus();
        }

        protected override void OnKeyDown(object sender, KeyEventArgs e)
        {
            base.OnKeyDown(sender, e);
            if (e.Key == Key.F4)
                AbrirPesquisa();
        }

        protected override void OnLostFocus(object sender, RoutedEventArgs e)
        {
            base.OnLostFocus(sender, e);
            // The selection is cleared only when one exists, so tabbing through an empty field
            // does not run the command.
            if (string.IsNullOrWhiteSpace(Text) && SelectedItem != null)
                Selecionar(null);
        }

        private void OnBtnPesquisarClick(object sender, RoutedEventArgs e)
        {
            AbrirPesquisa();
        }

        private void AbrirPesquisa()
        {
            // With no Tipo there is nothing to search, so both F4 and the button do nothing.
            if (Tipo == null)
                return;
            var view = new PesquisaView(new ConfiguracaoPesquisa(Tipo, null, Filtro));
            ((ViewModels.Pesquisa.PesquisaViewModel)view.DataContext).SelectionChanged += itens =>
            {
                // When several rows are reported only the first is used; an empty list changes
                // nothing.
                if (itens.Count > 0)
                    Selecionar(itens[0]);
            };
            // The handler has to be attached before this call, which blocks until the window
            // closes.
            view.ShowDialog();
        }

        private void Selecionar(object item)
        {
            SelectedItem = item;
            // The key is the first public property whose Column attribute has IsPrimaryKey. For a
            // null item, or a type without such a property, chave is null and Text becomes null.
            var chave = item?.GetType().GetProperties().FirstOrDefault(p => p.GetCustomAttributes(typeof(System.Data.Linq.Mapping.ColumnAttribute), false)
                .Cast<System.Data.Linq.Mapping.ColumnAttribute>().Any(c => c.IsPrimaryKey));
            Text = chave?.GetValue(item, null)?.ToString();
            // Runs after SelectedItem and Text are updated, so the command sees the new state.
            SelectionChangedCommand?.Execute(item);
        }
    }
}
