using System.Text.RegularExpressions;
using System.Windows.Input;

namespace Mivorio.Empresarial.UI.Resources.Helpers
{
    /// <summary>
    /// Keyboard helpers of the screens: a key sent to the focused element (Tab moves the focus on),
    /// and the filters of numeric and decimal fields.
    /// </summary>
    public static class Teclado
    {
        /// <summary>Raises the key's KeyDown on the element that has the keyboard focus.</summary>
        public static void SendKey(Key key)
        {
            var fonte = Keyboard.PrimaryDevice.ActiveSource;
            if (fonte == null)
                return;
            InputManager.Current.ProcessInput(new KeyEventArgs(Keyboard.PrimaryDevice, fonte, 0, key) { RoutedEvent = Keyboard.KeyDownEvent });
        }

        /// <summary>True when the text holds only digits.</summary>
        public static bool ValidarNumeros(string texto)
        {
            return texto != null && Regex.IsMatch(texto, "^[0-9]*$");
        }

        /// <summary>True when the text holds only digits and decimal separators.</summary>
        public static bool ValidarDecimal(string texto)
        {
            return texto != null && Regex.IsMatch(texto, "^[0-9.,]*$");
        }
    }
}
