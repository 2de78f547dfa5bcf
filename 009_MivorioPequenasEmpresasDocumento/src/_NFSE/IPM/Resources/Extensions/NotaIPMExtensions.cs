/*
 * Rounds a decimal to two places using Decimal.Round's default banker's rounding, then formats it
 * with the current culture.
 */
using System;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.IPM.Resources.Extensions
{
    public static class NotaIPMExtensions
    {
        public static string FormatDecimal(this decimal value)
        {
            return Decimal.Round(value, 2).ToString();
        }
    }
}
