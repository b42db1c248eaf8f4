/*
 * Extension helpers over lists and arrays: index ranges, reads that fall back to a default outside
 * the bounds, and taking items off the front of a List<T>. The List<T> and array overloads pass to
 * the IList<T> forms. They exist because both types implement IList<T> and IReadOnlyList<T>, which
 * would make a call on them ambiguous.
 */
using System;
using System.Collections.Generic;
using System.Linq;

namespace Ralvero.Common.Data
{
    public static class IListMixIn
    {
        /// <summary>0 から Count-1 までの添字</summary>
        public static IEnumerable<int> Indexes<T>(this IList<T> list) => Enumerable.Range(0, list.Count);

        public static IEnumerable<int> Indexes<T>(this IReadOnlyList<T> list) => Enumerable.Range(0, list.Count);

        public static IEnumerable<int> Indexes<T>(this List<T> list) => Enumerable.Range(0, list.Count);

        public static IEnumerable<int> Indexes<T>(this T[] list) => Enumerable.Range(0, list.Length);

        /// <summary>条件に合う要素の添字</summary>
        public static IEnumerable<int> Indexes<T>(this IEnumerable<T> items, System.Func<T, bool> predicate)
            => items.Select((x, i) => (x, i)).Where(x => predicate(x.x)).Select(x => x.i);

        /// <summary>添字の要素 (範囲外なら既定値)</summary>
        public static T ValueOrDefault<T>(this IList<T> list, int index) => list.ValueOrDefault(index, default);

        /// <summary>
        /// A null list or an index outside 0..Count-1 gives defaultValue: for a list of three
        /// items, index 3 or -1 does.
        /// </summary>
        public static T ValueOrDefault<T>(this IList<T> list, int index, T defaultValue)
            => list != null && index >= 0 && index < list.Count ? list[index] : defaultValue;

        public static T ValueOrDefault<T>(this List<T> list, int index) => ((IList<T>)list).ValueOrDefault(index, default);

        public static T ValueOrDefault<T>(this List<T> list, int index, T defaultValue) => ((IList<T>)list).ValueOrDefault(index, defaultValue);

        public static T ValueOrDefault<T>(this T[] list, int index) => ((IList<T>)list).ValueOrDefault(index, default);

        public static T ValueOrDefault<T>(this T[] list, int index, T defaultValue) => ((IList<T>)list).ValueOrDefault(index, defaultValue);

        /// <summary>先頭から count 個を取り出して (リストから除いて) 返します</summary>
        public static List<T> PopRange<T>(this List<T> list, int count)
        {
            // Clamping lets a count above Count take the whole list (5 of 3 gives 3) instead of
            // throwing.
            count = Math.Min(count, list.Count);
            var ret = list.GetRange(0, count);
            list.RemoveRange(0, count);
            return ret;
        }

        /// <summary>先頭を取り出して返します</summary>
        public static T Pop<T>(this List<T> list)
        {
            // An empty list throws here, and RemoveAt(0) shifts every remaining item down.
            var ret = list[0];
            list.RemoveAt(0);
            return ret;
        }
    }
}
