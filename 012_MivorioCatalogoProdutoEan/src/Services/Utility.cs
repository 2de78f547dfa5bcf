/*
 * Extension method that turns an enum value into the text of its DescriptionAttribute, used to
 * build request paths, and falls back to the member name.
 */
using System;
using System.ComponentModel;
using System.Reflection;

namespace Mivorio.CatalogoProdutoEan.Services
{
    public static class Utility
    {
        public static string GetDescription<T>(this T enumValue)
            where T : struct, IConvertible
        {
            // Non-enum structs such as int satisfy the constraint but yield null.
            if (!typeof(T).IsEnum)
                return null;

            var str = enumValue.ToString();
            var fi = enumValue.GetType().GetField(enumValue.ToString());
            // fi is null for values with no named member, such as (EUrlIntegracao)5, so the method
            // returns "5".
            if (fi != null)
            {
                var attributes = fi.GetCustomAttributes(typeof(DescriptionAttribute), true);
                if (attributes != null && attributes.Length > 0)
                    str = ((DescriptionAttribute)attributes[0]).Description;
            }
            return str;
        }
    }
}
