using System;
using System.Globalization;

namespace Mivorio.LeitorArquivo.Atributos
{
    /// <summary>
    /// Digits with QuantidadeCasas implied decimals, e.g. "000000000010050" with 2 casas is
    /// 100.50. Bank files carry two, so that is the default.
    /// </summary>
    public class DadoDecimal : DadoBase
    {
        public int QuantidadeCasas { get; set; } = 2;

        public override object Converter(string texto, Type tipo)
        {
            texto = texto.Trim();
            if (texto.Length == 0)
                return SemValor(tipo);

            var valor = decimal.Parse(texto, NumberStyles.AllowLeadingSign, CultureInfo.InvariantCulture);
            for (var casa = 0; casa < QuantidadeCasas; casa++)
                valor /= 10;

            return ConverterNumero(valor, tipo);
        }
    }
}
