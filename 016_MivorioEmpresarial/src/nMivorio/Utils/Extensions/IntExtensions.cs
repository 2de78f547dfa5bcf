using System;

namespace nMivorio.Utils.Extensions
{
    /// <summary>Stored codes read back as enumeration values.</summary>
    public static class IntExtensions
    {
        /// <summary>The code as the enumeration's value; padrao when the enumeration has no such value.</summary>
        public static T ToEnum<T>(this int valor, T padrao) where T : struct
        {
            var valorEnum = Enum.ToObject(typeof(T), valor);
            return Enum.IsDefined(typeof(T), valorEnum) ? (T)valorEnum : padrao;
        }
    }
}
