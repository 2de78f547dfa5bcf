using System;
using System.Globalization;

namespace Mivorio.LeitorArquivo.Atributos
{
    /// <summary>
    /// A whole number (int, long, an enum...). A value beyond the property's type throws
    /// OverflowException; a blank field gives no value.
    /// </summary>
    public class DadoNumerico : DadoBase
    {
        public override object Converter(string texto, Type tipo)
        {
            texto = texto.Trim();
            if (texto.Length == 0)
                return SemValor(tipo);

            return ConverterNumero(decimal.Parse(texto, NumberStyles.AllowLeadingSign, CultureInfo.InvariantCulture), tipo);
        }
    }
}
