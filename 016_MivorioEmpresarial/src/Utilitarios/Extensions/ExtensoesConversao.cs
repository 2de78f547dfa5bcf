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
    }
}
