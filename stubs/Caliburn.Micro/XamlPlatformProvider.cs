// Stand-in for Caliburn.Micro's WPF platform (Caliburn.Micro.Platform, not served): XamlPlatformProvider.
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Linq;
using System.Threading;
using System.Threading.Tasks;
using System.Windows;
using System.Windows.Threading;

namespace Caliburn.Micro
{
    /// <summary>
    /// The WPF side of the core: runs work on the dispatcher of the UI thread and closes a screen's
    /// window (with its dialog result) when the screen asks to close.
    /// </summary>
    public class XamlPlatformProvider : IPlatformProvider
    {
        private readonly Dispatcher _dispatcher = Dispatcher.CurrentDispatcher;

        public bool InDesignMode => DesignerProperties.GetIsInDesignMode(new DependencyObject());

        public bool PropertyChangeNotificationsOnUIThread => true;

        public void BeginOnUIThread(Action action) => _dispatcher.BeginInvoke(action);

        public Task OnUIThreadAsync(Func<Task> action) => _dispatcher.CheckAccess() ? action() : _dispatcher.InvokeAsync(action).Task.Unwrap();

        public void OnUIThread(Action action)
        {
            if (_dispatcher.CheckAccess())
                action();
            else
                _dispatcher.Invoke(action);
        }

        /// <summary>
        /// Returns the view unchanged, whereas Caliburn.Micro unwraps a view the framework
        /// generated.
        /// </summary>
        public object GetFirstNonGeneratedView(object view) => view;

        public void ExecuteOnFirstLoad(object view, Action<object> handler)
        {
            if (view is FrameworkElement elemento && !elemento.IsLoaded)
            {
                RoutedEventHandler carregado = null;
                carregado = (s, e) => { elemento.Loaded -= carregado; handler(elemento); };
                elemento.Loaded += carregado;
            }
            else
                handler(view);
        }

        public void ExecuteOnLayoutUpdated(object view, Action<object> handler)
        {
            if (view is FrameworkElement elemento)
            {
                EventHandler atualizado = null;
                atualizado = (s, e) => { elemento.LayoutUpdated -= atualizado; handler(elemento); };
                elemento.LayoutUpdated += atualizado;
            }
        }

        public Func<CancellationToken, Task> GetViewCloseAction(object viewModel, ICollection<object> views, bool? dialogResult)
        {
            return ct =>
            {
                // Every Window among the views is closed here, whereas Caliburn.Micro closes the
                // first view that has a Close method or an IsOpen property, whatever its type.
                foreach (var janela in views.OfType<Window>().ToList())
                {
                    if (dialogResult != null)
                        janela.DialogResult = dialogResult;
                    else
                        janela.Close();
                }
                return Task.CompletedTask;
            };
        }
    }
}
