/*
 * Login screen code-behind: the enter button gives the PasswordBox's text to LoginViewModel.Entrar
 * and, when the login is refused, empties the box and puts focus back on it; cancel awaits
 * Cancelar.
 */
using System.Windows;
using System.Windows.Controls;
using Mivorio.Empresarial.Design.ViewModels.Login;

namespace Mivorio.Empresarial.Design.Views.Login
{
    public partial class LoginView : UserControl
    {
        public LoginView()
        {
            InitializeComponent();
        }

        private LoginViewModel Modelo => (LoginViewModel)DataContext;

        /// <summary>The password box does not bind, so its text is handed to the login here.</summary>
        private async void Entrar_Click(object sender, RoutedEventArgs e)
        {
            // Entrar returns false for a wrong password, for an inactive user, or for a connection
            // that cannot open, and in all three cases the box is cleared.
            if (!await Modelo.Entrar(Senha.Password))
            {
                Senha.Clear();
                Senha.Focus();
            }
        }

        private async void Cancelar_Click(object sender, RoutedEventArgs e)
        {
            await Modelo.Cancelar();
        }
    }
}
