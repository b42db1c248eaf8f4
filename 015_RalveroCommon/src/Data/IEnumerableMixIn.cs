/*
 * Sequence helpers for LINQ to Objects: joining to text, summing TimeSpans, first and last with a
 * fallback, chunking, picking by key, de-duplication by a predicate or a key, and tuple zipping
 * and pair deconstruction for net48. Methods that use yield run only as their result is
 * enumerated; the others run at once.
 */
using System;
using System.Collections.Generic;
using System.Linq;

namespace Ralvero.Common.Data
{
    public static class IEnumerableMixIn
    {
        /// <summary>
        /// Each item is turned to text with ToString; a null item contributes an empty string.
        /// </summary>
        public static string JoinStr<T>(this IEnumerable<T> items, string separator) => string.Join(separator, items);

        public static string JoinStr<T>(this IEnumerable<T> items) => string.Join("", items);

        public static string JoinStr<T>(this IEnumerable<T> items, string separator, System.Func<T, string> toStr) => string.Join(separator, items.Select(toStr));

        /// <summary>The total of the spans.</summary>
        public static System.TimeSpan Sum(this IEnumerable<System.TimeSpan> spans)
            => spans.Aggregate(System.TimeSpan.Zero, (total, x) => total + x);

        /// <summary>The total of the spans.</summary>
        public static System.TimeSpan Sum<T>(this IEnumerable<T> items, System.Func<T, System.TimeSpan> selector)
            => items.Aggregate(System.TimeSpan.Zero, (total, x) => total + selector(x));

        public static List<TResult> ToList<T, TResult>(this IEnumerable<T> items, System.Func<T, TResult> selector) => items.Select(selector).ToList();

        /// <summary>The items converted with their index.</summary>
        public static List<TResult> ToList<T, TResult>(this IEnumerable<T> items, System.Func<T, int, TResult> selector) => items.Select(selector).ToList();

        /// <summary>
        /// True for null or for no elements; Any reads at most one element, so a lazy source is not
        /// run through.
        /// </summary>
        public static bool IsNullOrEmpty<T>(this IEnumerable<T> items) => items == null || items.Any().Not();

        /// <summary>要素と添字の組</summary>
        public static IEnumerable<ItemAndIndex<T>> AndIndex<T>(this IEnumerable<T> items) => items.Select((x, i) => new ItemAndIndex<T>(x, i));

        public static void ForEach<T>(this IEnumerable<T> items, Action<T> action)
        {
            foreach (var item in items) { action(item); }
        }

        /// <summary>Each item with its index.</summary>
        public static void ForEach<T>(this IEnumerable<T> items, Action<int, T> action)
        {
            int i = 0;
            foreach (var item in items) { action(i++, item); }
        }

        /// <summary>Pairs the items of both sequences (the net48 Zip takes a result selector).</summary>
        public static IEnumerable<(T First, TSecond Second)> Zip<T, TSecond>(this IEnumerable<T> first, IEnumerable<TSecond> second)
            => first.Zip(second, (a, b) => (a, b));

        /// <summary>
        /// Only emptiness selects defaultValue: a sequence whose first element is null or default
        /// returns that element.
        /// </summary>
        public static T FirstOrDefault<T>(this IEnumerable<T> items, T defaultValue)
        {
            foreach (var item in items) { return item; }
            return defaultValue;
        }

        public static T FirstOrDefault<T>(this IEnumerable<T> items, System.Func<T, bool> predicate, T defaultValue)
        {
            foreach (var item in items) { if (predicate(item)) { return item; } }
            return defaultValue;
        }

        /// <summary>
        /// Walks the whole sequence, keeping the last element seen; an empty one returns
        /// defaultValue.
        /// </summary>
        public static T LastOrDefault<T>(this IEnumerable<T> items, T defaultValue)
        {
            var ret = defaultValue;
            foreach (var item in items) { ret = item; }
            return ret;
        }

        public static HashSet<T> ToHashSet<T>(this IEnumerable<T> items) => new HashSet<T>(items);

        /// <summary>
        /// Splits into arrays of size in order, the last one shorter: five items with size 2 give
        /// [a,b], [c,d], [e].
        /// </summary>
        public static IEnumerable<T[]> Chunk<T>(this IEnumerable<T> items, int size)
        {
            var list = new List<T>(size);
            foreach (var item in items)
            {
                list.Add(item);
                // ToArray copies before Clear, so every yielded array stays intact while the one
                // list is reused.
                if (list.Count == size) { yield return list.ToArray(); list.Clear(); }
            }
            if (list.Count > 0) { yield return list.ToArray(); }
        }

        /// <summary>
        /// Sorts the whole sequence and takes the first, so an empty sequence throws
        /// InvalidOperationException; the sort is stable, so among equal keys the earliest item
        /// wins.
        /// </summary>
        public static T MaxBy<T, TKey>(this IEnumerable<T> items, System.Func<T, TKey> key) => items.OrderByDescending(key).First();

        /// <summary>
        /// Same rules as MaxBy, in ascending order.
        /// </summary>
        public static T MinBy<T, TKey>(this IEnumerable<T> items, System.Func<T, TKey> key) => items.OrderBy(key).First();

        /// <summary>Keeps the first of each group of items that equals() calls equal.</summary>
        /// <summary>Distinct by equals; key groups the items first (items with different keys are never compared).</summary>
        public static IEnumerable<T> Distinct<T, TKey>(this IEnumerable<T> items, System.Func<T, T, bool> equals, System.Func<T, TKey> key)
            => items.GroupBy(key).SelectMany(x => x.Distinct(equals));

        /// <summary>
        /// Keeps the first of each set that equals calls equal, comparing every item with all kept
        /// ones, so n distinct items take n(n-1)/2 calls; results stream as they are found.
        /// </summary>
        public static IEnumerable<T> Distinct<T>(this IEnumerable<T> items, System.Func<T, T, bool> equals)
        {
            var kept = new List<T>();
            foreach (var item in items)
            {
                if (kept.Any(x => equals(x, item))) { continue; }
                kept.Add(item);
                yield return item;
            }
        }

        /// <summary>The items that are not null.</summary>
        public static IEnumerable<T> RemoveNull<T>(this IEnumerable<T> items) where T : class => items.Where(x => x != null);

        /// <summary>The value when the candidates contain it, else the first candidate (default when there is none).</summary>
        public static T ValidateValue<T>(IEnumerable<T> candidates, T value)
        {
            // A null candidates sequence counts as empty: candidates {1,2,3} with value 5 give 1,
            // and no candidates give default.
            var list = candidates?.ToList() ?? new List<T>();
            return list.Contains(value) ? value : list.FirstOrDefault();
        }

        public static IEnumerable<T> DistinctBy<T, TKey>(this IEnumerable<T> items, System.Func<T, TKey> key)
        {
            var keys = new HashSet<TKey>();
            // HashSet.Add returns false for a key already seen, so only the first item per key is
            // yielded, judged by the keys' default equality.
            foreach (var item in items) { if (keys.Add(key(item))) { yield return item; } }
        }
    }

    public static class KeyValuePairMixIn
    {
        /// <summary>var (key, value) = pair (net48 lacks KeyValuePair.Deconstruct)</summary>
        public static void Deconstruct<TKey, TValue>(this KeyValuePair<TKey, TValue> pair, out TKey key, out TValue value)
        {
            key = pair.Key;
            value = pair.Value;
        }

        /// <summary>The values of the pairs, in order.</summary>
        public static IEnumerable<TValue> Values<TKey, TValue>(IEnumerable<KeyValuePair<TKey, TValue>> pairs) => pairs.Select(x => x.Value);
    }
}
