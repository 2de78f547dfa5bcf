using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Linq;

namespace Mivorio.Empresarial.Utilitarios
{
    /// <summary>One value of an enumeration: its code and its description.</summary>
    public class ItemEnumerador
    {
        public int Codigo { get; set; }
        public string Descricao { get; set; }
    }

    public static class UtilitarioEnumerador
    {
        /// <summary>Every value of the enumeration T, with its code and description, in the order of their values.</summary>
        public static List<ItemEnumerador> ObterTodos<T>() where T : struct
        {
            return Enum.GetValues(typeof(T)).Cast<Enum>().Select(v => new ItemEnumerador { Codigo = Convert.ToInt32(v), Descricao = v.BuscarDescricaoEnumerador() }).ToList();
        }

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
