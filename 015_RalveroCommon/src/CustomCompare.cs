/*
 * Adapts the settable CompareFunc delegate to IComparer<T>, and CompareFunc must be set before
 * Compare is called.
 */
using System;
using System.Collections.Generic;

namespace Ralvero.Common
{
    public class CustomCompare<T>:IComparer<T>
    {
        public Func<T, T, int> CompareFunc { get; set; }
        public int Compare(T x, T y)
        {
            return CompareFunc(x, y);
        }
    }
}
