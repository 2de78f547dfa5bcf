using System.Collections.Generic;

namespace Mivorio.Empresarial.Utilitarios
{
    /// <summary>Small object helpers of the integrations.</summary>
    public static class UtilitarioObjeto
    {
        /// <summary>A list holding the one item, for the services that take lists.</summary>
        public static List<T> ConverterParaLista<T>(T item)
        {
            return new List<T> { item };
        }
    }
}
