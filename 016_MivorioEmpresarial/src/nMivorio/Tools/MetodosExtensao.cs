using System;
using System.Globalization;
using System.Linq;
using System.Text;

namespace nMivorio.Tools
{
    /// <summary>
    /// Text and number conversions the screens call on their field values.
    /// </summary>
    public static class MetodosExtensao
    {
        /// <summary>The text without accents and cedilla ("Conceição" gives "Conceicao"); null gives "".</summary>
        public static string RemoveAcentos(this string texto)
        {
            if (string.IsNullOrEmpty(texto)) return string.Empty;
            var semMarcas = texto.Normalize(NormalizationForm.FormD)
                .Where(c => CharUnicodeInfo.GetUnicodeCategory(c) != UnicodeCategory.NonSpacingMark);
            return new string(semMarcas.ToArray()).Normalize(NormalizationForm.FormC);
        }

        /// <summary>
        /// Writes valor into positions inicio..fim (1-based, inclusive) of a fixed-width line: the
        /// line is widened with spaces to fim, and valor is cut or filled with spaces to the width.
        /// </summary>
        public static string PreencherValorNaLinha(this string linha, int inicio, int fim, string valor)
        {
            int tamanho = fim - inicio + 1;
            var texto = (linha ?? string.Empty).PadRight(fim);
            var campo = (valor ?? string.Empty).PadRight(tamanho).Substring(0, tamanho);
            return texto.Substring(0, inicio - 1) + campo + texto.Substring(fim);
        }

        /// <summary>
        /// Writes valor into positions inicio..fim of a fixed-width line, filled to the width with the fill character: after the value
        /// when preencherADireita, before it otherwise (numbers with "0"); a longer value keeps its first characters.
        /// </summary>
        public static string PreencherValorNaLinha(this string linha, int inicio, int fim, object valor, object caractere, bool preencherADireita)
        {
            int tamanho = fim - inicio + 1;
            var texto = Convert.ToString(valor ?? string.Empty, CultureInfo.CurrentCulture);
            var preenchimento = (Convert.ToString(caractere ?? " ", CultureInfo.InvariantCulture) + " ")[0];
            texto = preencherADireita ? texto.PadRight(tamanho, preenchimento) : texto.PadLeft(tamanho, preenchimento);
            return PreencherValorNaLinha(linha, inicio, fim, texto.Substring(0, tamanho));
        }

        /// <summary>The text as an int; 0 when it is empty or not a number ("12,0" gives 12).</summary>
        public static int ToInt(this string valor)
        {
            return (int)Math.Truncate(ToDecimal(valor));
        }

        /// <summary>Same as ToInt.</summary>
        public static int ToInteger(this string valor)
        {
            return ToInt(valor);
        }

        /// <summary>The text as a long; padrao when it is empty or not a number.</summary>
        public static long ToLong(this string valor, long padrao = 0)
        {
            decimal numero;
            return TentarDecimal(valor, out numero) ? (long)Math.Truncate(numero) : padrao;
        }

        /// <summary>The text as a decimal in the screen's culture (or with a point); 0 when it is not a number.</summary>
        public static decimal ToDecimal(this string valor)
        {
            decimal numero;
            return TentarDecimal(valor, out numero) ? numero : 0m;
        }

        /// <summary>The text as a double; 0 when it is not a number.</summary>
        public static double ToDouble(this string valor)
        {
            return (double)ToDecimal(valor);
        }

        /// <summary>A money text ("R$ 1.234,56") as a decimal; 0 when it is not a number.</summary>
        public static decimal RealToDecimal(this string valor)
        {
            return ToDecimal((valor ?? string.Empty).Replace("R$", "").Trim());
        }

        /// <summary>A number's text without its separators and sign ("2,50" gives "250").</summary>
        public static string RemoveCaracteresDeNumeros(this string valor)
        {
            return new string((valor ?? string.Empty).Where(char.IsDigit).ToArray());
        }

        /// <summary>The digits of the text laid into a mask where '#' takes one digit ("###.###.###-##").</summary>
        public static string SetMascara(this string valor, string mascara)
        {
            var digitos = RemoveCaracteresDeNumeros(valor);
            var resultado = new StringBuilder();
            int i = 0;
            foreach (char c in mascara)
            {
                if (i >= digitos.Length) break;
                resultado.Append(c == '#' ? digitos[i++] : c);
            }
            return resultado.ToString();
        }

        /// <summary>A date text as SQL Server's universal form yyyyMMdd; "" when it is not a date.</summary>
        public static string FormatarDataUniversal(this string data)
        {
            return DateMivorio.FormatarDataUniversal(data);
        }

        internal static bool TentarDecimal(string valor, out decimal numero)
        {
            var texto = (valor ?? string.Empty).Trim();
            return decimal.TryParse(texto, NumberStyles.Number, CultureInfo.CurrentCulture, out numero)
                || decimal.TryParse(texto, NumberStyles.Number, CultureInfo.InvariantCulture, out numero);
        }
    }
}
