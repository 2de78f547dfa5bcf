using System;
using System.Globalization;

namespace Mivorio.GeradorArquivoTexto
{
    /// <summary>
    /// Marks a property as one field of a ConteudoLinha line. Fields are written in Indice order;
    /// where no Indice is given, in the order the properties are declared. PosicaoInicial and
    /// PosicaoFinal (1-based, inclusive) give the field's width: longer text is cut to it, and
    /// with a CaracterPad shorter text is filled up to it on the LadoPad side.
    /// </summary>
    [AttributeUsage(AttributeTargets.Property, Inherited = true, AllowMultiple = false)]
    public abstract class ValorAttribute : Attribute
    {
        public int Indice { get; set; }

        public int PosicaoInicial { get; set; }

        public int PosicaoFinal { get; set; }

        public char CaracterPad { get; set; }

        public LadoPad LadoPad { get; set; } = LadoPad.Direita;

        /// <summary>
        /// Turns a non-null value into the field's text.
        /// </summary>
        private protected abstract string Formatar(object valor, FormatoLinha formato);

        internal string Gerar(object valor, FormatoLinha formato)
        {
            if (valor == null)
            {
                return formato.ValorNulo;
            }

            return Ajustar(Formatar(valor, formato));
        }

        private string Ajustar(string texto)
        {
            if (PosicaoFinal <= 0)
            {
                return texto;
            }

            var inicio = Math.Max(PosicaoInicial, 1) - 1;
            var tamanho = Math.Max(PosicaoFinal - inicio, 0);

            texto = texto.Length > inicio ? texto.Substring(inicio, Math.Min(tamanho, texto.Length - inicio)) : "";

            if (CaracterPad != '\0')
            {
                texto = LadoPad == LadoPad.Esquerda ? texto.PadLeft(tamanho, CaracterPad) : texto.PadRight(tamanho, CaracterPad);
            }

            return texto;
        }
    }

    /// <summary>
    /// What one Gerar call writes with: the field separator, the date format used where a field
    /// sets none, the culture of numbers and dates, and the text of a null value.
    /// </summary>
    internal class FormatoLinha
    {
        public string Separador;
        public string FormatoData;
        public IFormatProvider Cultura;
        public string ValorNulo;
    }

    /// <summary>
    /// Text field. Unless IgnorarFormatoString is set, the text is trimmed and line breaks and the
    /// separator are taken out of it, so that it cannot break the line apart.
    /// </summary>
    public class ValorTextoAttribute : ValorAttribute
    {
        public bool IgnorarFormatoString { get; set; }

        private protected override string Formatar(object valor, FormatoLinha formato)
        {
            var texto = Convert.ToString(valor, formato.Cultura);

            if (IgnorarFormatoString)
            {
                return texto;
            }

            texto = texto.Replace("\r\n", " ").Replace('\r', ' ').Replace('\n', ' ').Replace('\t', ' ');

            if (!string.IsNullOrEmpty(formato.Separador))
            {
                texto = texto.Replace(formato.Separador, "");
            }

            return texto.Trim();
        }
    }

    /// <summary>
    /// Number field: an enum is written as its number, any other number as it stands.
    /// </summary>
    public class ValorNumericoAttribute : ValorAttribute
    {
        private protected override string Formatar(object valor, FormatoLinha formato)
        {
            if (valor is Enum)
            {
                return Convert.ToInt64(valor, CultureInfo.InvariantCulture).ToString(CultureInfo.InvariantCulture);
            }

            return valor is IFormattable numero ? numero.ToString(null, formato.Cultura) : Convert.ToString(valor, formato.Cultura);
        }
    }

    /// <summary>
    /// Decimal field: rounded to Precisao places when one is set, else written with the places the
    /// value holds (0.0000m gives 0,0000).
    /// </summary>
    public class ValorDecimalAttribute : ValorAttribute
    {
        public int Precisao { get; set; } = -1;

        private protected override string Formatar(object valor, FormatoLinha formato)
        {
            var numero = Convert.ToDecimal(valor, CultureInfo.InvariantCulture);

            if (Precisao < 0)
            {
                return numero.ToString(formato.Cultura);
            }

            return Math.Round(numero, Precisao, MidpointRounding.AwayFromZero).ToString("F" + Precisao, formato.Cultura);
        }
    }

    /// <summary>
    /// Date field, in FormatoData, else in the line's date format.
    /// </summary>
    public class ValorDataAttribute : ValorAttribute
    {
        public string FormatoData { get; set; }

        private protected override string Formatar(object valor, FormatoLinha formato)
        {
            return ((DateTime)valor).ToString(FormatoData ?? formato.FormatoData, formato.Cultura);
        }
    }

    /// <summary>
    /// Yes/no field, written as 1 or 0 like the layouts' other indicators.
    /// </summary>
    public class ValorBoleanoAttribute : ValorAttribute
    {
        private protected override string Formatar(object valor, FormatoLinha formato)
        {
            return Convert.ToBoolean(valor, CultureInfo.InvariantCulture) ? "1" : "0";
        }
    }
}
