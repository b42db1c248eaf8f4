/*
 * Exposes StringMixIn.NaturalCompareTo as an IComparer<string> for sorting APIs.
 */
using System.Collections.Generic;

namespace Ralvero.Common.Data
{
    public class StringNaturalComparer : IComparer<string>
    {
        public int Compare(string x, string y)
            => StringMixIn.NaturalCompareTo(x, y);
    }
}
