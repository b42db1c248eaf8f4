using System;
using System.Collections.Generic;
using System.Linq;

namespace Ralvero.Common.Data
{
    /// <summary>
    /// 列挙値ごとの情報 ([KeyValue] 属性)。
    /// A "Name" given as a number is the number of a string in the table's section, so it follows
    /// the language; a text is used as it is; without one the value's own name is used.
    /// </summary>
    public class EnumInfo<T> where T : struct, Enum
    {
        readonly Dictionary<T, EnumInfoItem<T>> _Items;

        public EnumInfo(ResString res, string section)
        {
            Res = res;
            Section = section;
            _Items = Enum.GetValues(typeof(T)).Cast<T>().Distinct().ToDictionary(x => x, x => new EnumInfoItem<T>(this, x));
        }

        public ResString Res { get; }
        public string Section { get; }

        public EnumInfoItem<T> this[T value] => _Items.TryGetValue(value, out var item) ? item : new EnumInfoItem<T>(this, value);

        public int Count => _Items.Count;

        public bool Contains(T value) => _Items.ContainsKey(value);

        /// <summary>全ての値 (宣言順)</summary>
        public List<T> GetAll() => _Items.Keys.ToList();
    }

    public class EnumInfoItem<T> where T : struct, Enum
    {
        readonly EnumInfo<T> _Owner;

        internal EnumInfoItem(EnumInfo<T> owner, T value)
        {
            _Owner = owner;
            Value = value;
            Values = KeyValueAttribute.GetDictionary((Enum)(object)value);
        }

        public T Value { get; }

        /// <summary>[KeyValue] の値</summary>
        public Dictionary<string, object> Values { get; }

        public string Name => GetName();

        public string GetName() => GetValue("Name", null);

        public string GetName(string language) => GetValue("Name", language);

        /// <summary>The value as text: a number is looked up in the string table (in language, or the current one).</summary>
        public string GetValue(string key, string language)
        {
            if (Values.TryGetValue(key, out var v).Not())
            {
                return key == "Name" ? Value.ToString() : "";
            }
            if (v is int no && _Owner.Res != null)
            {
                return language.IsNullOrEmpty() ? _Owner.Res.Get(_Owner.Section, no) : _Owner.Res.Get(_Owner.Section, no, language);
            }
            return v?.ToString() ?? "";
        }

        public TValue GetValue<TValue>(string key)
        {
            if (typeof(TValue) == typeof(string)) { return (TValue)(object)GetValue(key, null); }
            return Values.TryGetValue(key, out var v) && v is TValue t ? t : default;
        }
    }
}
