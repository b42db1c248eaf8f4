using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Reflection;

namespace Ralvero.Common.Data
{
    public static class ListMixIn
    {
        /// <summary>添字がリストの範囲内か</summary>
        public static bool ContainsIndex<T>(this IList<T> list, int index) => index >= 0 && index < list.Count;

        public static bool ContainsIndex<T>(this List<T> list, int index) => index >= 0 && index < list.Count;

        /// <summary>The value when the candidates hold it, else the first candidate.</summary>
        public static T ValidateValue<T>(this IList<T> candidates, T value) => candidates.Contains(value) ? value : candidates.FirstOrDefault();

        /// <summary>最後の添字 (空なら -1)</summary>
        public static int LastIndex<T>(this IList<T> list) => list.Count - 1;

        public static int LastIndex<T>(this List<T> list) => list.Count - 1;

        public static T GetLast<T>(this IList<T> list) => list[list.Count - 1];

        public static T GetLast<T>(this List<T> list) => list[list.Count - 1];

        /// <summary>start から end まで (両端を含む)</summary>
        public static List<T> GetRangeByIndex<T>(this List<T> list, int start, int end) => list.GetRange(start, end - start + 1);

        /// <summary>Adds a new item and returns it.</summary>
        public static T Add<T>(this List<T> list) where T : new()
        {
            var item = new T();
            list.Add(item);
            return item;
        }

        /// <summary>Grows (with newItem()) or shrinks the list to count items.</summary>
        public static void Resize<T>(this List<T> list, int count, System.Func<T> newItem)
        {
            if (list.Count > count) { list.RemoveRange(count, list.Count - count); }
            while (list.Count < count) { list.Add(newItem()); }
        }

        public static void Resize<T>(this List<T> list, int count, T value) => list.Resize(count, () => value);

        /// <summary>Shrinks the list to count items, or grows it by default items.</summary>
        public static void Resize<T>(this List<T> list, int count) => list.Resize(count, () => default(T));

        /// <summary>A copy of the list that later changes of the source don't reach.</summary>
        public static List<T> AsFixed<T>(this List<T> list) => new List<T>(list);

        /// <summary>Grows (newItem(index) for each new index) or shrinks the list to count items.</summary>
        public static void Resize<T>(this List<T> list, int count, System.Func<int, T> newItem)
        {
            if (list.Count > count) { list.RemoveRange(count, list.Count - count); }
            while (list.Count < count) { list.Add(newItem(list.Count)); }
        }

        /// <summary>Sets the item at the index (the list grows by default items up to it).</summary>
        public static void TrySet<T>(this List<T> list, int index, T value)
        {
            if (index < 0) { return; }
            while (list.Count <= index) { list.Add(default(T)); }
            list[index] = value;
        }

        /// <summary>Replaces the items by count new ones (newItem(index)).</summary>
        public static void Initialize<T>(this List<T> list, int count, System.Func<int, T> newItem)
        {
            list.Clear();
            list.Resize(count, newItem);
        }

        public static T Min<T>(this (T, T) pair) where T : IComparable<T> => pair.Item1.CompareTo(pair.Item2) <= 0 ? pair.Item1 : pair.Item2;

        public static T Max<T>(this (T, T) pair) where T : IComparable<T> => pair.Item1.CompareTo(pair.Item2) >= 0 ? pair.Item1 : pair.Item2;

        /// <summary>Replaces the items by those of src.</summary>
        public static void CopyFrom<T>(this List<T> list, IEnumerable<T> src) => list.Initialize(src);

        public static IEnumerable<T> SkipLast<T>(this IEnumerable<T> items, int count)
        {
            var list = items.ToList();
            return list.Take(Math.Max(list.Count - count, 0));
        }

        public static IEnumerable<T> OrderBy<T>(this IEnumerable<T> items) => items.OrderBy(x => x);

        public static double GetMax(this IEnumerable<double> items) => items.Max();

        public static double GetMin(this IEnumerable<double> items) => items.Min();

        public static int GetMaxIndex(this IList<double> items) => items.IndexOf(items.Max());

        public static int GetMinIndex(this IList<double> items) => items.IndexOf(items.Min());

        public static int GetMaxIndex(this List<double> items) => items.IndexOf(items.Max());

        public static int GetMinIndex(this List<double> items) => items.IndexOf(items.Min());
    }

    public static class StreamMixIn
    {
        /// <summary>Reads to the end.</summary>
        public static byte[] ReadAll(this Stream stream)
        {
            using (var ms = new MemoryStream())
            {
                stream.CopyTo(ms);
                return ms.ToArray();
            }
        }
    }

    public static class TypeMixIn
    {
        /// <summary>A new instance of the type (its parameterless constructor).</summary>
        public static object CreateInstance(this Type type) => Activator.CreateInstance(type, true);

        public static T CreateInstance<T>(this Type type) => (T)Activator.CreateInstance(type, true);
    }

    public static class EnumMixIn
    {
        /// <summary>All values of the enum, in declaration order.</summary>
        public static List<T> GetAll<T>() where T : struct, Enum => Enum.GetValues(typeof(T)).Cast<T>().Distinct().ToList();

        /// <summary>The field that declares the value (for its attributes).</summary>
        public static FieldInfo FieldInfo(this Enum value) => value.GetType().GetField(value.ToString());

        public static bool AnyBitOn<T>(this T value, T bits) where T : struct, Enum => (Convert.ToInt64(value) & Convert.ToInt64(bits)) != 0;

        public static bool AllBitOn<T>(this T value, T bits) where T : struct, Enum
            => (Convert.ToInt64(value) & Convert.ToInt64(bits)) == Convert.ToInt64(bits);
    }

    /// <summary>名前の同じプロパティの値を写す</summary>
    public static class NameBasedConverter
    {
        /// <summary>A new T holding the values of src's properties of the same names.</summary>
        public static T Clone<T>(object src) where T : new()
        {
            var ret = new T();
            Copy(src, ret);
            return ret;
        }

        public static void Copy(object src, object dest)
        {
            var props = dest.GetType().GetProperties(BindingFlags.Public | BindingFlags.Instance)
                .Where(p => p.CanWrite && p.GetIndexParameters().Length == 0).ToDictionary(p => p.Name);
            foreach (var sp in src.GetType().GetProperties(BindingFlags.Public | BindingFlags.Instance).Where(p => p.CanRead && p.GetIndexParameters().Length == 0))
            {
                if (props.TryGetValue(sp.Name, out var dp) && dp.PropertyType.IsAssignableFrom(sp.PropertyType))
                {
                    dp.SetValue(dest, sp.GetValue(src));
                }
            }
        }
    }
}
