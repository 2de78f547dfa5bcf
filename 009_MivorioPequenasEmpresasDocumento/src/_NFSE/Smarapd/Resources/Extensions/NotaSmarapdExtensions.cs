/*
 * Rounds a decimal to two places and formats it as currency for the current culture, removing any
 * "R$ " prefix.
 */
using System;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Smarapd.Resources.Extensions
{
    public static class NotaSmarapdExtensions
    {
        public static string ConvertToString(this decimal value)
        {
            value = decimal.Round(value, 2);

            return value.ToString("C").Replace("R$ ", "");
        }
    }
}
