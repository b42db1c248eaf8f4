/*
 * Lets a LINQ grouping be deconstructed into its key and a new list of its elements.
 */
using System.Collections.Generic;
using System.Linq;

namespace Ralvero.Common.Data
{
    public static class IGroupingMixIn
    {
        public static void Deconstruct<TKey, TElement>(
            this IGrouping<TKey, TElement> grouping,
            out TKey key,
            out IList<TElement> elements)
        {
            key = grouping.Key;
            elements = grouping.ToList();
        }
    }
}
