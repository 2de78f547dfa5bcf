using System;
using System.Windows.Input;

namespace Mivorio.Empresarial.UI.Resources.Helpers
{
    /// <summary>
    /// The command the screens bind their buttons, keys and events to: it runs the given action
    /// with the command parameter, and can always execute.
    /// </summary>
    public class Command : ICommand
    {
        private readonly Action<object> acao;

        public Command(Action<object> acao)
        {
            this.acao = acao;
        }

        public event EventHandler CanExecuteChanged
        {
            add { }
            remove { }
        }

        public bool CanExecute(object parameter)
        {
            return true;
        }

        public void Execute(object parameter)
        {
            acao(parameter);
        }
    }
}
