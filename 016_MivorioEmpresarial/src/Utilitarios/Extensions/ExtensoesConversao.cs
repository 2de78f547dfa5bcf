using System;

namespace Mivorio.Empresarial.Utilitarios.Extensions
{
    public static class ExtensoesConversao
    {
        /// <summary>The value as an int (Convert.ToInt32 rules; null gives 0).</summary>
        public static int ToInt(this object valor)
        {
            return valor == null || valor is DBNull ? 0 : Convert.ToInt32(valor);
        }

        /// <summary>
        /// The value as a SQL numeric literal: a point as decimal separator whatever the culture
        /// (same as nMivorio.Utils.Utilitarios.FormatarValorBanco).
        /// </summary>
        public static string FormatarValorBanco(this decimal valor)
        {
            return nMivorio.Utils.Utilitarios.FormatarValorBanco(valor);
        }

        /// <summary>A number's text (screen culture, or with a point) as a decimal; 0 when it is not a number.</summary>
        public static decimal FormatarDecimal(this string valor)
        {
            return nMivorio.Tools.MetodosExtensao.ToDecimal(valor);
        }
    }
}
