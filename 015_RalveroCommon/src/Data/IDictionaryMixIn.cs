/*
 * Extension helpers for IDictionary: joining to text, read-only wrappers, bulk reset and fill,
 * iteration, lookup with a fallback, conversion-based adds, get-or-add, flattening of multi-valued
 * maps, key renaming, sorting, key-set comparison and disposal of values. Several members reset a
 * dictionary through Initialize, which clears it and refills it; ChangeAllKey and CopyFrom both go
 * through that path.
 */
using System;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.Linq;

namespace Ralvero.Common.Data
{
    public static class IDictionaryMixIn
    {
        public static string JoinStr<TKey, TValue>(
            this IDictionary<TKey, TValue> dic, string separator = ",")
        {
            // A null dictionary yields an empty string; otherwise {a:1, b:2} yields "a=1,b=2" in
            // the dictionary's enumeration order.
            if (dic == null)
            {
                return "";
            }
            var items = new List<string>();
            foreach (var item in dic)
            {
                items.Add(item.Key + "=" + item.Value);
            }
            return string.Join(separator, items.ToArray());
        }

        #region AsReadOnly
        public static ReadOnlyDictionary<TKey, TValue> AsReadOnly<TKey, TValue>(
            this IDictionary<TKey, TValue> dic)
        {
            // ReadOnlyDictionary wraps dic rather than copying it, so later changes to dic show
            // through.
            return new ReadOnlyDictionary<TKey, TValue>(dic);
        }
        #endregion

        #region AsFixed
        public static FixedDictionary<TKey, TValue> AsFixed<TKey, TValue>(
            this IDictionary<TKey, TValue> dic)
        {
            return new FixedDictionary<TKey, TValue>(dic);
        }
        #endregion

        #region Initialize
        public static void CopyFrom<TKey, TValue>(
            this IDictionary<TKey, TValue> items,
            IEnumerable<KeyValuePair<TKey, TValue>> src)
        {
            items.Initialize(src);
        }

        public static void Initialize<TKey, TValue>(
            this IDictionary<TKey, TValue> items,
            IEnumerable<KeyValuePair<TKey, TValue>> src)
        {
            if (src == null)
            {
                items.Clear();
                return;
            }

            // src is turned into addItems before items is cleared, so src is read while items
            // still holds its old entries.
            var addItems = src.ToDictionary();
            items.Clear();
            foreach (var item in addItems)
            {
                items[item.Key] = item.Value;
            }
        }

        public static void Initialize<TKey, TValue>(
            this IDictionary<TKey, TValue> items, TValue value)
        {
            // Only existing keys are overwritten and none are added; the keys are copied to a list
            // first so the loop does not enumerate Keys of the dictionary it writes to.
            foreach (var key in new List<TKey>(items.Keys))
            {
                items[key] = value;
            }
        }

        public static void Initialize<TKey, TValue>(
            this IDictionary<TKey, TValue> items,
            IEnumerable<TKey> keys, TValue value)
        {
            // After Clear, Add is used, so a repeated key in keys makes Dictionary<,> throw
            // ArgumentException and leaves items partly filled.
            items.Clear();
            foreach (var key in keys)
            {
                items.Add(key, value);
            }
        }

        public static void Initialize<TKey, TValue>(
            this IDictionary<TKey, TValue> items,
            Func<TKey, TValue> func)
        {
            // func is called once per existing key, with that key.
            foreach (var key in new List<TKey>(items.Keys))
            {
                items[key] = func.Invoke(key);
            }
        }

        public static void Initialize<TKey, TValue>(
            this IDictionary<TKey, TValue> items,
            IEnumerable<TKey> keys, Func<TKey, TValue> func)
        {
            items.Clear();
            foreach (var key in keys)
            {
                items.Add(key, func.Invoke(key));
            }
        }
        #endregion

        #region ForEach
        public static void ForEach<TKey, TValue>(
            this IDictionary<TKey, TValue> items,
            Action<TKey, TValue> action)
        {
            foreach (var item in items)
            {
                action.Invoke(item.Key, item.Value);
            }
        }

        public static bool ForEach<TKey, TValue>(
            this IDictionary<TKey, TValue> items,
            Func<TKey, TValue, bool> func)
        {
            foreach (var item in items)
            {
                // Stops at the first pair for which func returns false and reports false; an empty
                // dictionary gives true.
                if (func.Invoke(item.Key, item.Value).Not())
                {
                    return false;
                }
            }
            return true;
        }
        #endregion

        #region ValueOrDefault
        public static TValue ValueOrDefault<TKey, TValue>(
            this IDictionary<TKey, TValue> items, TKey key)
        {
            return items.ValueOrDefault(key, default(TValue));
        }

        public static TValue ValueOrDefault<TKey, TValue>(
            this IDictionary<TKey, TValue> items, TKey key, TValue defaultValue)
        {
            // A null dictionary or a null key returns defaultValue instead of reaching
            // TryGetValue, where Dictionary<,> throws on a null key.
            if (items == null)
            {
                return defaultValue;
            }

            if (key == null)
            {
                return defaultValue;
            }

            if (items.TryGetValue(key, out var item))
            {
                return item;
            }

            return defaultValue;
        }
        #endregion

        #region Add
        public static void Add<TKey>(
            this IDictionary<TKey, string> items, TKey key, object value)
        {
            // These overloads store ToString of the object argument, keeping null as null; a null
            // string key still reaches Add.
            items.Add(key, value?.ToString());
        }

        public static void Add<TValue>(
            this IDictionary<string, TValue> items, object key, TValue value)
        {
            items.Add(key?.ToString(), value);
        }

        public static void Add(
           this IDictionary<string, string> items, object key, object value)
        {
            items.Add(key?.ToString(), value?.ToString());
        }

        public static void AddRange<TKey, TValue>(this IDictionary<TKey, TValue> items,
            IEnumerable<KeyValuePair<TKey, TValue>> addItems)
        {
            foreach (var item in addItems)
            {
                // Add throws on a key already present in a Dictionary<,>, whereas SetRange
                // overwrites it, the last pair winning.
                items.Add(item.Key, item.Value);
            }
        }

        public static void SetRange<TKey, TValue>(this IDictionary<TKey, TValue> items,
            IEnumerable<KeyValuePair<TKey, TValue>> addItems)
        {
            foreach (var item in addItems)
            {
                items[item.Key] = item.Value;
            }
        }

        public static TValue GetOrAdd<TKey, TValue>(
            this IDictionary<TKey, TValue> items,
            TKey key, Func<TKey, TValue> valueFactory)
        {
            // valueFactory runs only when the key is missing; its result is stored and returned.
            if (items.TryGetValue(key, out var value))
            {
                return value;
            }

            return items[key] = valueFactory.Invoke(key);
        }

        public static TValue GetOrAdd<TKey, TValue>(this IDictionary<TKey, TValue> items,
            TKey key, TValue value)
        {
            // Unlike the factory overload, value is evaluated by the caller even when the key
            // already exists.
            if (items.TryGetValue(key, out var value2))
            {
                return value2;
            }

            return items[key] = value;
        }
        #endregion

        #region Flat
        public static IEnumerable<KeyValuePair<TKey, TValue>> Flat<TKey, TValue>(
            this IEnumerable<KeyValuePair<TKey, IEnumerable<TValue>>> items)
            => items.SelectMany(x => x.Value.Select(value => KeyValuePair.New(x.Key, value)));

        public static IEnumerable<KeyValuePair<TKey, TValue>> Flat<TKey, TValue>(
            this IEnumerable<KeyValuePair<TKey, List<TValue>>> items)
            => items.ToDictionary(x => x.Key, x => (IEnumerable<TValue>)x.Value).Flat();

        public static IEnumerable<KeyValuePair<TKey, KeyValuePair<TValueKey, TValueValue>>>
            Flat<TKey, TValueKey, TValueValue>(
            this IEnumerable<KeyValuePair<TKey, Dictionary<TValueKey, TValueValue>>> items)
            => items.ToDictionary(x => x.Key, x => (IEnumerable<KeyValuePair<TValueKey, TValueValue>>)x.Value).Flat();
        #endregion

        #region ChangeAllKey
        public static void ChangeAllKey<TKey, TValue>(
            this IDictionary<TKey, TValue> items, Func<TKey, TKey> converter)
        {
            // Two keys mapping to the same new key make ToDictionary throw before items is
            // touched; otherwise {a:1, b:2} with ToUpper becomes {A:1, B:2}.
            var newItems = items.ToDictionary(x => converter.Invoke(x.Key), x => x.Value);
            items.Initialize(newItems);
        }
        #endregion

        #region ToSorted
        public static SortedDictionary<TKey, TValue> ToSorted<TKey, TValue>(
            this IDictionary<TKey, TValue> items)
        {
            // The copy orders entries by the default comparer of TKey and does not follow later
            // changes to items.
            return new SortedDictionary<TKey, TValue>(items);
        }
        #endregion

        #region HasEqualKeys
        public static bool HasEqualKeys<TKey, TValue>(
            this IDictionary<TKey, TValue> items1, IDictionary<TKey, TValue> items2)
        {
            // Either dictionary being null gives false; values are ignored and the key lists are
            // compared after OrderBy() on each, so {a,b} and {b,a} can match.
            if (items1 == null || items2 == null)
            {
                return false;
            }
            return items1.Keys.OrderBy().SequenceEqual(items2.Keys.OrderBy());
        }
        #endregion

        #region ClearAndDispose
        public static void ClearAndDispose<TKey, TValue>(
           this IDictionary<TKey, TValue> items)
            where TValue : IDisposable
        {
            if (items == null)
            {
                return;
            }

            // Values are copied and the dictionary cleared before disposing, so items never holds
            // values already disposed; null values are skipped, and if one Dispose throws, later
            // values stay undisposed though already removed.
            var values = items.Values.ToList();
            items.Clear();
            foreach (var item in values)
            {
                if (item != null)
                {
                    item.Dispose();
                }
            }
        }
        #endregion
    }
}
