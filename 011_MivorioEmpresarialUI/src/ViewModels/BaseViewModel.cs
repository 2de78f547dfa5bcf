/*
 * Generic base for record-editing screens: it holds one entity objeto of type T, finds its primary
 * key through the Column attribute, and calls the service TS by reflection through methods named
 * Buscar, Salvar and Excluir. Key presses and menu commands all lead into Pesquisar, Salvar,
 * Excluir, AbrirPesquisa and LimparFormulario. Pesquisar copies a found record into objeto and
 * into the logObjeto snapshot, and after a save CreateLog compares the two. ConfigurarUserControl
 * must run before editing, saving or deleting, because those read permissoesUsuario without a null
 * check.
 */
using Mivorio.Empresarial.Dominio.Entidades;
using Mivorio.Empresarial.Dominio.ObjetosDeValor;
using Mivorio.Empresarial.Enumerador;
using Mivorio.Empresarial.Servico;
using Mivorio.Empresarial.UI.Resources.Helpers;
using Mivorio.Empresarial.UI.ViewModels.Pesquisa;
using Mivorio.Empresarial.UI.Views.Pesquisa;
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data.Linq.Mapping;
using System.Linq;
using System.Threading.Tasks;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Forms.Integration;
using System.Windows.Input;
using System.Windows.Interop;
using System.Windows.Threading;
using FormsControl = System.Windows.Forms.Control;
using FormsMessageBox = System.Windows.Forms.MessageBox;

namespace Mivorio.Empresarial.UI.ViewModels
{
    public class BaseViewModel<T, TS> : DependencyObject, INotifyPropertyChanged where T : class
    {
        /// <summary>
        /// The hosted control. ObterFormulario walks from it up to the Windows Forms window, and
        /// OnMenuInformacaoClick shows its type name.
        /// </summary>
        protected virtual UserControl userControl { get; set; }
        /// <summary>
        /// Set by ConfigurarUserControl and handed to each PesquisaView that AbrirPesquisa opens.
        /// </summary>
        protected ConfiguracaoPesquisa configuracaoPesquisa;

        #region [Propriedades]

        public virtual T objeto { get; set; }
        /// <summary>
        /// Copy of the record as Pesquisar last loaded it, or null after LimparObjeto. CreateLog
        /// compares objeto against it.
        /// </summary>
        public virtual T logObjeto { get; set; }
        public virtual TS servico { get; set; }

        /// <summary>
        /// Reads and writes the first property of T whose Column attribute has IsPrimaryKey. First
        /// throws if T has no such property, and the cast needs that property to be int or int?.
        /// </summary>
        public virtual int? codigo
        {
            get { return (int?)typeof(T).GetProperties().Where(p => p.GetCustomAttributes(typeof(ColumnAttribute), false).Where(c => (c as ColumnAttribute).IsPrimaryKey).FirstOrDefault() != null).First().GetValue(objeto, null); }
            set
            {
                // Only a real change is written. Going from 0 to 5 stores 5 and then searches,
                // while setting 0 or null stores it without a search.
                if (codigo != value)
                {
                    typeof(T).GetProperties().Where(p => p.GetCustomAttributes(typeof(ColumnAttribute), false).Where(c => (c as ColumnAttribute).IsPrimaryKey).FirstOrDefault() != null).First().SetValue(objeto, value, null);
                    if (codigo > 0) Pesquisar();
                }
            }
        }
        /// <summary>
        /// ContemErros pulses this to true and LimparFormulario to false. Afterwards it is set back
        /// to null without a second notification.
        /// </summary>
        public virtual bool? validarCampos { get; set; }
        public virtual TipoMenuEnum menu { get; set; }
        public virtual bool codigoHabilitado { get; set; } = true;
        public virtual bool camposHabilitados { get; set; } = true;
        public PermissaoUsuario permissoesUsuario { get; set; }

        #endregion

        #region [Construtor]

        /// <summary>
        /// T and TS are built with Activator, so both need a public parameterless constructor. TS
        /// has no constraint, so a missing constructor fails here at run time.
        /// </summary>
        public BaseViewModel(UserControl userControl)
        {
            this.userControl = userControl;
            objeto = Activator.CreateInstance<T>();
            servico = Activator.CreateInstance<TS>();
        }
        #endregion

        #region [PropertyChanged]
        public event PropertyChangedEventHandler PropertyChanged;
        /// <summary>
        /// Passing null, as the methods below do, tells WPF bindings that every property changed.
        /// </summary>
        public void OnPropertyChanged(string property = "")
        {
            PropertyChanged?.Invoke(this, new PropertyChangedEventArgs(property));
        }
        #endregion

        #region [Eventos]

        #region [EventosTela]
        /// <summary>
        /// Each read of a command property builds a new Command around its handler.
        /// </summary>
        public ICommand OnLastLostFocusCommand
        {
            get
            {
                return new Command(OnLastLostFocus);
            }
        }
        /// <summary>
        /// Expects a KeyEventArgs. Pressing Tab out of the last field saves.
        /// </summary>
        public virtual void OnLastLostFocus(object e)
        {
            if ((e as KeyEventArgs).Key == Key.Tab) { Salvar(); }
        }

        public ICommand OnKeyDownCommand
        {
            get
            {
                return new Command(OnKeyDown);
            }
        }
        public virtual void OnKeyDown(object e)
        {

            // e is either a KeyEventArgs or a boxed int virtual-key code, which KeyInterop turns
            // into a Key. Any other value makes the unboxing throw.
            var key = (e as KeyEventArgs)?.Key ?? KeyInterop.KeyFromVirtualKey((int)e);

            switch (key)
            {
                case Key.Escape:
                    ObterFormulario()?.Close();
                    break;
                case Key.F1:
                    OnMenuNovoClick();
                    break;
                case Key.F2:
                    OnMenuEditarClick();
                    break;
                // Delete applies only while the screen is in edit mode.
                case Key.F3:
                    if (menu == TipoMenuEnum.Editar)
                        Excluir();
                    break;
                case Key.F4:
                    AbrirPesquisa();
                    break;
                case Key.F6:
                    Salvar();
                    break;
                case Key.F7:
                    Pesquisar();
                    break;
                default:
                    break;
            }
        }

        public ICommand OnMenuInformacaoCommand
        {
            get
            {
                return new Command(OnMenuInformacaoClick);
            }
        }
        public virtual void OnMenuInformacaoClick(object obj)
        {
            string userControlText = $"UserControl: {userControl.GetType().Name}";

            var mensagem = $"{userControlText}{System.Environment.NewLine}Tipo: {typeof(T).Name}";

            MessageBox.Show(mensagem, "Mivorio Empresarial", MessageBoxButton.OK, MessageBoxImage.Asterisk);
        }

        public ICommand OnMenuFecharCommand
        {
            get
            {
                return new Command(OnMenuFecharClick);
            }
        }
        public virtual void OnMenuFecharClick(object e)
        {
            ObterFormulario()?.Close();
        }
        #endregion
        #region [EventosMenu]

        public ICommand OnMenuNovoCommand
        {
            get
            {
                return new Command(OnMenuNovoClick);
            }
        }
        public virtual void OnMenuNovoClick(object e = null)
        {
            LimparFormulario();
        }

        public ICommand OnMenuEditarCommand
        {
            get
            {
                return new Command(OnMenuEditarClick);
            }
        }
        public virtual void OnMenuEditarClick(object e = null)
        {
            // Reads permissoesUsuario directly, so ConfigurarUserControl must have run first.
            if (permissoesUsuario.xAlterar)
            {
                menu = TipoMenuEnum.Editar;
                camposHabilitados = true;
                OnPropertyChanged(null);
                Teclado.SendKey(Key.Tab);
            }
        }

        public ICommand OnMenuCancelarCommand
        {
            get
            {
                return new Command(OnMenuCancelarClick);
            }
        }
        public virtual void OnMenuCancelarClick(object e)
        {
            Pesquisar();
        }

        public ICommand OnMenuExcluirCommand
        {
            get
            {
                return new Command(OnMenuExcluirClick);
            }
        }
        public virtual void OnMenuExcluirClick(object e)
        {
            Excluir();
        }

        public ICommand OnMenuSalvarCommand
        {
            get
            {
                return new Command(OnMenuSalvarClick);
            }
        }
        public virtual void OnMenuSalvarClick(object e)
        {
            Salvar();
        }

        public ICommand OnMenuPesquisarCommand
        {
            get
            {
                return new Command(OnMenuPesquisarClick);
            }
        }
        public virtual void OnMenuPesquisarClick(object e)
        {
            AbrirPesquisa();
        }
        #endregion

        #endregion

        #region [Métodos]

        protected virtual System.Windows.Forms.Form ObterFormulario()
        {
            // Returns the Windows Forms Form when the control sits in an ElementHost. Before the
            // control is shown, or when the host's parent is not a Form, the result is null and
            // callers skip Close.
            if (PresentationSource.FromVisual(userControl) is HwndSource hWndHost)
                if (FormsControl.FromChildHandle(hWndHost.Handle) is ElementHost hostElement)
                    return hostElement.Parent as System.Windows.Forms.Form;
            return null;
        }

        protected virtual void Pesquisar()
        {
            // Buscar runs on a thread-pool thread. The continuation is scheduled on the caller's
            // synchronization context, which is the UI thread when a command triggers the search.
            Task.Factory.StartNew(() =>
            {
                return typeof(TS).GetMethod("Buscar").Invoke(servico, new object[] { this.codigo });
            }).ContinueWith((r) =>
            {
                // A faulted task shows its error and stops here, before r.Result is read.
                if (r.Exception != null)
                {
                    // Invoke wraps the service's exception in a TargetInvocationException, and the
                    // task wraps that in an AggregateException. Two InnerException steps therefore
                    // reach the service's own message, with one step as the fallback.
                    MessageBox.Show($"Não foi possível pesquisar.{Environment.NewLine}{r.Exception?.InnerException?.InnerException?.Message ?? r.Exception?.InnerException?.Message}", "Atenção", MessageBoxButton.OK, MessageBoxImage.Error);
                    return;
                }
                if (r.Result != null)
                {
                    var objetoBusca = (T)r.Result;
                    logObjeto = Activator.CreateInstance<T>();
                    // Each property is copied into both objeto and a fresh logObjeto. The bound
                    // instance stays the same object, and the snapshot stays separate from it.
                    foreach (var prop in typeof(T).GetProperties())
                    {
                        prop.SetValue(objeto, prop.GetValue(objetoBusca, null), null);
                        prop.SetValue(logObjeto, prop.GetValue(objetoBusca, null), null);
                    }
                    // A loaded record locks the key and the fields until Editar or Novo is chosen.
                    codigoHabilitado = camposHabilitados = false;
                    menu = TipoMenuEnum.Nenhum;
                }
                else
                {
                    // No record exists for this key, so the fields are cleared and unlocked for a
                    // new entry. LimparObjeto resets the key property as well.
                    LimparObjeto();
                    codigoHabilitado = camposHabilitados = true;
                    menu = TipoMenuEnum.Novo;
                }
                this.Dispatcher.Invoke(DispatcherPriority.Normal, new Action(() =>
                {
                    OnPropertyChanged(null);
                }));
                // An override can act here once the UI state is set. The base version does
                // nothing.
                PesquisarCallback(r);
            }, TaskScheduler.FromCurrentSynchronizationContext());
        }
        protected virtual void PesquisarCallback(Task<object> resultado)
        {
        }

        protected virtual void Excluir()
        {
            // Deletes only when the key is above zero, the user has delete permission, and the
            // user answers Yes to the prompt.
            if (codigo != null && codigo > 0 && permissoesUsuario.xExcluir && MessageBox.Show($"Tem certeza que deseja excluir este item?", "Atenção", MessageBoxButton.YesNo, MessageBoxImage.Question) is MessageBoxResult result && result == MessageBoxResult.Yes)
            {
                Task.Factory.StartNew(() =>
                {
                    // TS must have a single public Excluir that takes the key and returns bool.
                    return (bool)typeof(TS).GetMethod("Excluir").Invoke(this.servico, new object[] { this.codigo });
                }).ContinueWith((r) =>
                {
                    // The exception is checked first, so r.Result is read only when the task did
                    // not fault.
                    if (r.Exception == null && r.Result)
                    {
                        LimparObjeto();
                        codigoHabilitado = camposHabilitados = true;
                        menu = TipoMenuEnum.Novo;
                        // ExcluirCallback then runs Pesquisar with the key that LimparObjeto has
                        // just reset.
                        ExcluirCallback(r);
                        this.Dispatcher.Invoke(DispatcherPriority.Normal, new Action(() =>
                        {
                            OnPropertyChanged(null);
                        }));
                    }
                    else
                        MessageBox.Show($"Não foi possível excluir.{Environment.NewLine}{r.Exception?.InnerException?.Message}", "Atenção", MessageBoxButton.OK, MessageBoxImage.Error);

                }, TaskScheduler.FromCurrentSynchronizationContext());
            }
        }
        protected virtual void ExcluirCallback(Task<bool> resultado)
        {
            if (resultado.Exception == null && resultado.Result)
                Pesquisar();
            else
                MessageBox.Show($"Não foi possível excluir.{Environment.NewLine}{resultado.Exception?.InnerException?.InnerException?.Message ?? resultado.Exception?.InnerException?.Message}", "Atenção", MessageBoxButton.OK, MessageBoxImage.Error);

        }


        protected virtual void Salvar()
        {
            // Either permission allows a save, whether the record is new or edited.
            if (permissoesUsuario.xAlterar || permissoesUsuario.xIncluir)
            {
                if (ContemErros())
                {
                    MessageBox.Show("Existem erros que precisam ser corrigidos antes de salvar.", "Atenção", MessageBoxButton.OK, MessageBoxImage.Exclamation);
                    return;
                }
                // TS must have a single public Salvar that takes the entity and returns bool.
                Task.Factory.StartNew(() =>
                {
                    var sucesso = (bool)typeof(TS).GetMethod("Salvar").Invoke(servico, new object[] { objeto });
                    // The audit runs on the worker thread only after a successful save. It
                    // compares objeto with the snapshot from the last search.
                    if (sucesso) CreateLog();
                    return sucesso;
                }).ContinueWith((r) =>
                {
                    SalvarCallback(r);
                }, TaskScheduler.FromCurrentSynchronizationContext());
            }
        }
        protected virtual void SalvarCallback(Task<bool> resultado)
        {
            // A successful save searches again. This reloads objeto and takes a new logObjeto
            // snapshot for the next save's audit.
            if (resultado.Exception == null && resultado.Result)
                Pesquisar();
            else
                MessageBox.Show($"Não foi possível salvar.{Environment.NewLine}{resultado.Exception?.InnerException?.InnerException?.Message ?? resultado.Exception?.InnerException?.Message}", "Atenção", MessageBoxButton.OK, MessageBoxImage.Error);

        }
        protected virtual void AbrirPesquisa()
        {
            var view = new PesquisaView(configuracaoPesquisa);
            PesquisaViewModel pesquisaViewModel = (PesquisaViewModel)view.DataContext;
            // The handler finds the key through the selected row's own type, which may differ from
            // T. Selections of zero or several rows are ignored.
            pesquisaViewModel.SelectionChanged += delegate (System.Collections.IList obj)
            {
                if (obj.Count == 1)
                {
                    var selecionado = obj[0];
                    var propriedade = selecionado.GetType().GetProperties().Where(p => p.GetCustomAttributes(typeof(ColumnAttribute), false).Where(c => (c as ColumnAttribute).IsPrimaryKey).FirstOrDefault() != null).First();
                    // Assigning codigo runs Pesquisar when the key is above zero, which loads the
                    // chosen record into this screen.
                    codigo = (int?)propriedade.GetValue(selecionado, null);
                }
            };
            // ShowDialog blocks until the search window closes.
            view.ShowDialog();
        }
        /// <summary>
        /// The base version never reports errors. It only pulses validarCampos to true for the
        /// bindings and returns false, so saving always proceeds.
        /// </summary>
        protected virtual bool ContemErros()
        {
            validarCampos = true;
            OnPropertyChanged(nameof(validarCampos));
            validarCampos = null;
            return false;
        }
        protected virtual void LimparObjeto()
        {
            logObjeto = null;
            foreach (var prop in typeof(T).GetProperties())
                prop.SetValue(objeto, prop.PropertyType.IsValueType ? Activator.CreateInstance(prop.PropertyType) : null, null);
        }
        protected virtual void LimparFormulario()
        {
            LimparObjeto();
            codigoHabilitado = camposHabilitados = true;

            menu = TipoMenuEnum.Novo;
            OnPropertyChanged(null);

            // Bindings on validarCampos see false once, and then the value goes back to null.
            validarCampos = false;
            OnPropertyChanged(nameof(validarCampos));
            validarCampos = null;

            Teclado.SendKey(Key.Tab);
        }

        /// <summary>
        /// Stores the search setup and the user's permissions, which the commands above read later.
        /// </summary>
        public virtual void ConfigurarUserControl(ConfiguracaoPesquisa configuracaoPesquisa, PermissaoUsuario permissoesUsuario, params object[] parametros)
        {
            this.configuracaoPesquisa = configuracaoPesquisa;
            this.permissoesUsuario = permissoesUsuario;
        }

        /// <summary>
        /// Sends the current object, the snapshot and the user code to LogAlteracao.CriarLog. The
        /// user code is 0 when no permissions were set.
        /// </summary>
        public virtual bool CreateLog()
        {
            // The comparison and the writing of the Log rows are the service's (LogAlteracao).
            return new LogAlteracao().CriarLog(objeto, logObjeto, permissoesUsuario != null ? permissoesUsuario.codigoUsuario : 0);
        }

        #endregion
    }
}
