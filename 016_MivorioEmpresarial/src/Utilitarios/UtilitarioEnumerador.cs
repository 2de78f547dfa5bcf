using System;
using System.ComponentModel;

namespace Mivorio.Empresarial.Utilitarios
{
    public static class UtilitarioEnumerador
    {
        /// <summary>The [Description] text of the enum value, or its name when it has none.</summary>
        public static string BuscarDescricaoEnumerador(this Enum valor)
        {
            var campo = valor.GetType().GetField(valor.ToString());
            var descricao = campo == null ? null : (DescriptionAttribute)Attribute.GetCustomAttribute(campo, typeof(DescriptionAttribute));
            return descricao?.Description ?? valor.ToString();
        }

        /// <summary>True when the code is a value of the enumeration T.</summary>
        public static bool ExisteNoEnum<T>(this int valor) where T : struct
        {
            return Enum.IsDefined(typeof(T), Enum.ToObject(typeof(T), valor));
        }
    }
}
