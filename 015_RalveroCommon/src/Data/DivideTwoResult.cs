/*
 * Holds items split into two lists, TrueItems and FalseItems, both starting empty; Deconstruct
 * hands out those same list instances.
 */
using System.Collections.Generic;

namespace Ralvero.Common.Data
{
    public class DivideTwoResult<T>
    {
        public List<T> TrueItems { get; set; } = new List<T>();
        public List<T> FalseItems { get; set; } = new List<T>();

        public void Deconstruct(out List<T> trueItems, out List<T> falseItems)
        {
            trueItems = TrueItems;
            falseItems = FalseItems;
        }
    }
}
