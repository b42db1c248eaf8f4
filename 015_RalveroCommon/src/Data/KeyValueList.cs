/*
 * Ordered key-value pairs that allow repeated keys, with helpers to build pairs and to read keys,
 * values and indexes from any sequence of pairs.
 */
using System.Collections.Generic;
using System.Linq;

namespace Ralvero.Common.Data
{
    /// <summary>順序を保つキーと値の組のリスト (キーの重複可)</summary>
    public class KeyValueList<TKey, TValue> : List<KeyValuePair<TKey, TValue>>
    {
        /// <summary>
        /// Appends at the end, so the order of adding is kept and a repeated key adds a second
        /// pair.
        /// </summary>
        public void Add(TKey key, TValue value) => Add(new KeyValuePair<TKey, TValue>(key, value));
    }

    public static class KeyValuePair
    {
        /// <summary>
        /// Lets the compiler infer the type arguments from the key and value.
        /// </summary>
        public static KeyValuePair<TKey, TValue> New<TKey, TValue>(TKey key, TValue value) => new KeyValuePair<TKey, TValue>(key, value);
    }

    public static class KeyValuePairsMixIn
    {
        public static IEnumerable<TKey> Keys<TKey, TValue>(this IEnumerable<KeyValuePair<TKey, TValue>> items) => items.Select(x => x.Key);

        public static IEnumerable<TValue> Values<TKey, TValue>(this IEnumerable<KeyValuePair<TKey, TValue>> items) => items.Select(x => x.Value);

        /// <summary>
        /// Throws on a repeated key, which a KeyValueList may hold.
        /// </summary>
        public static Dictionary<TKey, TValue> ToDictionary<TKey, TValue>(this IEnumerable<KeyValuePair<TKey, TValue>> items) => items.ToDictionary(x => x.Key, x => x.Value);

        /// <summary>Each pair with its index.</summary>
        public static void ForEach<TKey, TValue>(this IEnumerable<KeyValuePair<TKey, TValue>> items, System.Action<int, TKey, TValue> action)
        {
            // The index counts from 0 in enumeration order.
            int i = 0;
            foreach (var x in items) { action(i++, x.Key, x.Value); }
        }
    }

    /// <summary>名前つきの値</summary>
    public class Nameable<T>
    {
        public Nameable(string name, T value)
        {
            Name = name;
            Value = value;
        }

        public string Name { get; set; }
        public T Value { get; set; }

        public override string ToString() => Name;
    }
}
