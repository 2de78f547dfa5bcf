using System;

namespace nMivorio.Tools
{
    public static class ExtensoesConversao
    {
        /// <summary>The text as a long; 0 when it is empty or not a number.</summary>
        public static long ToLongNew(this string valor)
        {
            return long.TryParse(valor, out var numero) ? numero : 0L;
        }
    }
}
