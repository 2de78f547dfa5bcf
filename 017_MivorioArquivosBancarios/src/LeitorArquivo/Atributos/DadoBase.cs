using System;
using System.Globalization;

namespace Mivorio.LeitorArquivo.Atributos
{
    /// <summary>
    /// A field of a fixed-width line. PosicaoInicial and PosicaoFinal are zero-based and
    /// inclusive, so a field from 3 to 17 takes 15 characters. Indice only numbers the fields.
    /// </summary>
    [AttributeUsage(AttributeTargets.Property, AllowMultiple = false, Inherited = true)]
    public abstract class DadoBase : Attribute
    {
        public int Indice { get; set; }
        public int PosicaoInicial { get; set; }
        public int PosicaoFinal { get; set; }

        /// <summary>
        /// The characters of the field. A line that ends before the field gives what it holds.
        /// </summary>
        public string Extrair(string linha)
        {
            if (linha == null || PosicaoInicial >= linha.Length)
                return string.Empty;

            var tamanho = Math.Min(PosicaoFinal, linha.Length - 1) - PosicaoInicial + 1;
            return tamanho > 0 ? linha.Substring(PosicaoInicial, tamanho) : string.Empty;
        }

        /// <summary>
        /// Converts the field's characters to the property's type.
        /// </summary>
        public abstract object Converter(string texto, Type tipo);

        protected static Type TipoBase(Type tipo) => Nullable.GetUnderlyingType(tipo) ?? tipo;

        /// <summary>
        /// A blank field holds no value: null for a nullable or reference type, else the default.
        /// </summary>
        protected static object SemValor(Type tipo) =>
            tipo.IsValueType && Nullable.GetUnderlyingType(tipo) == null ? Activator.CreateInstance(tipo) : null;

        protected static object ConverterNumero(decimal valor, Type tipo)
        {
            var tipoBase = TipoBase(tipo);
            if (tipoBase.IsEnum)
                return Enum.ToObject(tipoBase, Convert.ChangeType(valor, Enum.GetUnderlyingType(tipoBase), CultureInfo.InvariantCulture));
            return Convert.ChangeType(valor, tipoBase, CultureInfo.InvariantCulture);
        }
    }
}
