/*
 * Lets a list of three-item tuples take the three values directly, so collection-initializer
 * syntax can fill it.
 */
using System.Collections.Generic;

namespace Mivorio.Empresarial.UI.ViewModels
{
    public static class TupleListExtensions
    {
        public static void Add<T1, T2, T3>(this IList<System.Tuple<T1, T2, T3>> list, T1 item1, T2 item2, T3 item3)
        {
            list.Add(System.Tuple.Create(item1, item2, item3));
        }
    }
}
