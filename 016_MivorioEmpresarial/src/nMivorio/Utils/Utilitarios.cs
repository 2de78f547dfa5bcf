using System.Globalization;

namespace nMivorio.Utils
{
    /// <summary>
    /// Helpers the integrations use to write values into their SQL text and to clean documents.
    /// </summary>
    public static class Utilitarios
    {
        /// <summary>
        /// The value as a SQL numeric literal: a point as decimal separator whatever the culture,
        /// no thousands separator (1234,5 gives "1234.5").
        /// </summary>
        public static string FormatarValorBanco(this decimal valor)
        {
            return valor.ToString(CultureInfo.InvariantCulture);
        }

        /// <summary>
        /// The text without points, dashes, parentheses and slashes, as CPF, CNPJ and phone numbers
        /// are stored ("123.456.789-09" gives "12345678909").
        /// </summary>
        public static string RemoverPontosTracosParentesesBarra(this string texto)
        {
            return texto?.Replace(".", "").Replace("-", "").Replace("(", "").Replace(")", "").Replace("/", "");
        }

        /// <summary>
        /// Only the letters and digits of the text, as CEP and CPF/CNPJ (also alphanumeric) are
        /// stored ("12.ABC.345/01DE-35" gives "12ABC34501DE35").
        /// </summary>
        public static string RemoverCaracteresEspeciais(this string texto)
        {
            return texto == null ? null : new string(System.Linq.Enumerable.ToArray(System.Linq.Enumerable.Where(texto, char.IsLetterOrDigit)));
        }
    }
}
