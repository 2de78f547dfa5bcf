/*
 * Formats decimals by replacing a comma with a dot, so "12,50" becomes "12.50".
 */
namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.NfseCaxias.Resources.Extensions
{
    public static class NotaNfseCaxiasExtensions
    {
        public static string FormatarValor(this decimal value)
        {
            return value.ToString().Replace(",", ".");
        }
    }
}
