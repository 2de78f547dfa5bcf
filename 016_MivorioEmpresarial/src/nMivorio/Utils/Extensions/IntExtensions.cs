using System;

namespace nMivorio.Utils.Extensions
{
    /// <summary>Stored codes read back as enumeration values.</summary>
    public static class IntExtensions
    {
        /// <summary>The code as the enumeration's value; padrao (none when not given) when the enumeration has no such value.</summary>
        public static T? ToEnum<T>(this int valor, T? padrao = null) where T : struct
        {
            var valorEnum = Enum.ToObject(typeof(T), valor);
            return Enum.IsDefined(typeof(T), valorEnum) ? (T)valorEnum : padrao;
        }
    }
}
