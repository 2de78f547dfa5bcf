using System;
using System.Collections;
using System.Collections.Generic;

namespace Mivorio.Empresarial.Entities.Integracoes.Mercos
{
    public static class UtilitarioBusca
    {
        /// <summary>
        /// Binary search of a list sorted by the named property: the item whose property equals the
        /// value, or null. When ordenar is true the list is sorted by that property first.
        /// </summary>
        public static T PesquisaBinaria<T>(List<T> lista, string propriedade, object valor, bool ordenar = true) where T : class
        {
            if (lista == null || lista.Count == 0)
                return null;

            var info = typeof(T).GetProperty(propriedade);
            Func<T, IComparable> chave = x => (IComparable)Convert.ChangeType(info.GetValue(x), typeof(decimal));
            var procurado = (IComparable)Convert.ChangeType(valor, typeof(decimal));

            if (ordenar)
                lista.Sort((a, b) => chave(a).CompareTo(chave(b)));

            int inicio = 0, fim = lista.Count - 1;
            while (inicio <= fim)
            {
                var meio = (inicio + fim) / 2;
                var comparacao = chave(lista[meio]).CompareTo(procurado);
                if (comparacao == 0)
                    return lista[meio];
                if (comparacao < 0)
                    inicio = meio + 1;
                else
                    fim = meio - 1;
            }
            return null;
        }
    }
}
