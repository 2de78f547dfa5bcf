using System.Globalization;

namespace System
{
    /// <summary>Empty-value tests the screens run on field and query values.</summary>
    public static class ObjectExtensions
    {
        /// <summary>
        /// True for null, DBNull and blank text; with zeroVazio also for a numeric zero (0, "0,00").
        /// </summary>
        public static bool IsNullOrEmpty(this object valor, bool zeroVazio = false)
        {
            if (valor == null || valor is DBNull) return true;
            var texto = Convert.ToString(valor, CultureInfo.CurrentCulture);
            if (string.IsNullOrWhiteSpace(texto)) return true;
            decimal numero;
            return zeroVazio
                && (decimal.TryParse(texto, NumberStyles.Any, CultureInfo.CurrentCulture, out numero)
                    || decimal.TryParse(texto, NumberStyles.Any, CultureInfo.InvariantCulture, out numero))
                && numero == 0m;
        }

        /// <summary>True when the value is 0 and zero counts as empty.</summary>
        public static bool IsNullOrEmpty(this decimal valor, bool zeroVazio)
        {
            return zeroVazio && valor == 0m;
        }

        /// <summary>True when the value is 0 and zero counts as empty.</summary>
        public static bool IsNullOrEmpty(this int valor, bool zeroVazio)
        {
            return zeroVazio && valor == 0;
        }
    }
}
