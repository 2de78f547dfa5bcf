using System;
using System.Globalization;

namespace nMivorio.Tools
{
    /// <summary>Dates written into the screens' SQL text.</summary>
    public static class DateMivorio
    {
        /// <summary>
        /// A date text (in the screen's culture, or ISO) as SQL Server's universal form yyyyMMdd,
        /// which the server reads the same under any language; "" when it is not a date.
        /// </summary>
        public static string FormatarDataUniversal(string data)
        {
            DateTime valor;
            if (DateTime.TryParse(data, CultureInfo.CurrentCulture, DateTimeStyles.None, out valor)
                || DateTime.TryParse(data, CultureInfo.InvariantCulture, DateTimeStyles.None, out valor))
                return valor.ToString("yyyyMMdd", CultureInfo.InvariantCulture);
            return string.Empty;
        }
    }
}
