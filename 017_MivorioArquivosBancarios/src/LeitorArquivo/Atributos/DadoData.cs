using System;
using System.Globalization;

namespace Mivorio.LeitorArquivo.Atributos
{
    /// <summary>
    /// A date in FormatoData (e.g. "ddMMyy", "ddMMyyyy"). A blank or all-zero field means no
    /// date; any other text that does not fit the format throws FormatException.
    /// </summary>
    public class DadoData : DadoBase
    {
        public string FormatoData { get; set; } = "ddMMyyyy";

        public override object Converter(string texto, Type tipo)
        {
            texto = texto.Trim();
            if (texto.Length == 0 || texto.Trim('0').Length == 0)
                return SemValor(tipo);

            return DateTime.ParseExact(texto, FormatoData, CultureInfo.InvariantCulture);
        }
    }
}
