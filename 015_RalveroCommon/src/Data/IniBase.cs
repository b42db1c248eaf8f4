/*
 * Abstract store of settings kept as text. A subclass supplies the raw per-key read and write in
 * FullSection, plus the item and section listings, and this class adds typed access on top.
 * GetValue<T> turns the raw text into T with FromStr, and SetValue<T> turns a value into text with
 * ToStr. Both conversions try the registered TypeConverters first. Then come fixed rules for
 * strings, bools, dates, time spans, colors, enums, IStringConvertable and numbers, then arrays
 * and lists as one CSV line, and last the type's TypeDescriptor converter.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Globalization;
using System.Linq;

namespace Ralvero.Common.Data
{
    /// <summary>
    /// INI形式の設定の読み書き。
    /// Values are kept as text under [FullSection] key=value; FullSection is SubKey and Section joined
    /// with '\', so a child config (ConfigBase.ReadChild) gets its own sections under its key.
    /// GetValue/SetValue convert the value to and from text by its type (see ToStr/FromStr).
    /// </summary>
    public abstract class IniBase : IDisposable
    {
        protected IniBase(string path)
        {
            // A null path is kept as an empty string.
            FilePath = path ?? "";
        }

        /// <summary>ファイルパス</summary>
        public string FilePath { get; }

        /// <summary>セクション</summary>
        public string Section { get; set; } = "";

        /// <summary>上位のキー (子設定のとき)</summary>
        public string SubKey { get; set; } = "";

        /// <summary>SubKey と Section をつないだ実際のセクション名</summary>
        public string FullSection => Combine(SubKey, Section);

        /// <summary>
        /// Examples: ("", "Main") gives "Main", ("Child", "") gives "Child", ("Child", "Main")
        /// gives "Child\Main".
        /// </summary>
        internal static string Combine(string a, string b)
        {
            if (a.IsNullOrEmpty()) { return b ?? ""; }
            if (b.IsNullOrEmpty()) { return a; }
            return a + "\\" + b;
        }

        public virtual void Dispose()
        {
        }

        protected abstract void GetValue(string key, out string value, string defaultValue);

        protected abstract void SetValue(string key, string value);

        /// <summary>今のセクションのキーと値</summary>
        public abstract Dictionary<string, string> GetItems();

        /// <summary>全セクション名</summary>
        public abstract List<string> GetSections();

        /// <summary>Reads a value; a missing key or text that does not convert gives defaultValue.</summary>
        public T GetValue<T>(string key, T defaultValue)
        {
            // The raw read gets null as its default, so null means the key is missing, while a
            // stored empty string still goes through conversion.
            GetValue(key, out string str, null);
            if (str == null) { return defaultValue; }
            try
            {
                return (T)FromStr(str, typeof(T), defaultValue);
            }
            catch (Exception)
            {
                // Any conversion failure, such as "abc" read as an int, also yields defaultValue.
                return defaultValue;
            }
        }

        /// <summary>Writes a value as text.</summary>
        public void SetValue<T>(string key, T value)
        {
            SetValue(key, ToStr(value, typeof(T)));
        }

        /// <summary>Whether the current section holds the key.</summary>
        public bool ContainsKey(string key)
        {
            // A key holding an empty string counts as present.
            GetValue(key, out string str, null);
            return str != null;
        }

        #region Conversion

        /// <summary>Extra conversions for types the rules below don't cover.</summary>
        public static List<IniTypeConverter> TypeConverters { get; } = new List<IniTypeConverter>();

        /// <summary>
        /// Invariant culture and seven fractional digits let a written DateTime read back to the
        /// tick on any machine. The Kind is not written.
        /// </summary>
        const string DateFormat = "yyyy/MM/dd HH:mm:ss.fffffff";

        internal static string ToStr(object value, Type type)
        {
            if (value == null) { return ""; }
            type = Nullable.GetUnderlyingType(type) ?? type;
            // For a declared object, the runtime type picks the converter and the rules below.
            if (type == typeof(object)) { type = value.GetType(); }

            // The first registered converter that accepts the type wins, ahead of every built-in
            // rule.
            var conv = TypeConverters.FirstOrDefault(x => x.VerifyType(type));
            if (conv != null) { return conv.TToStr(value); }

            switch (value)
            {
                case string s: return s;
                case bool b: return b ? "True" : "False";
                case DateTime d: return d.ToString(DateFormat, CultureInfo.InvariantCulture);
                case TimeSpan t: return t.ToString("c", CultureInfo.InvariantCulture);
                // A named color is written by name, and others as # and eight hex ARGB digits.
                // Half-transparent red gives #80FF0000, which FromStr reads back with
                // Color.FromArgb.
                case Color c: return c.IsNamedColor ? c.Name : "#" + c.ToArgb().ToString("X8");
                case Enum e: return e.ToString();
                case IStringConvertable sc: return sc.ToString();
                // Only primitives and decimal take this invariant format. Other IFormattable types
                // go on to the list check and TypeDescriptor.
                case IFormattable f when type.IsPrimitive || type == typeof(decimal): return f.ToString(null, CultureInfo.InvariantCulture);
            }

            var itemType = ItemType(type);
            if (itemType != null)
            {
                // Each item is converted by the item type, so a List<Color> becomes one CSV line
                // of color texts.
                return ((IEnumerable)value).Cast<object>().Select(x => ToStr(x, itemType)).JoinCsvLine();
            }

            return TypeDescriptor.GetConverter(type).ConvertToInvariantString(value);
        }

        internal static object FromStr(string str, Type type, object defaultValue)
        {
            var nullable = Nullable.GetUnderlyingType(type);
            if (nullable != null)
            {
                // For a nullable type an empty string reads as null, matching ToStr writing null
                // as empty.
                if (str.IsNullOrEmpty()) { return null; }
                type = nullable;
            }

            var conv = TypeConverters.FirstOrDefault(x => x.VerifyType(type));
            if (conv != null) { return conv.StrToT(str); }

            if (type == typeof(string) || type == typeof(object)) { return str; }
            if (type == typeof(bool))
            {
                if (str == "1") { return true; }
                if (str == "0") { return false; }
                // Besides 1 and 0, bool.Parse takes True or False in any case. Other text throws,
                // and GetValue then returns its default.
                return bool.Parse(str);
            }
            if (type == typeof(DateTime)) { return DateTime.Parse(str, CultureInfo.InvariantCulture, DateTimeStyles.AllowWhiteSpaces); }
            if (type == typeof(TimeSpan)) { return TimeSpan.Parse(str, CultureInfo.InvariantCulture); }
            if (type == typeof(Color))
            {
                return str.StartsWith("#") ? Color.FromArgb(int.Parse(str.Substring(1), NumberStyles.HexNumber)) : Color.FromName(str);
            }
            if (type.IsEnum) { return Enum.Parse(type, str, true); }
            if (type.IsPrimitive || type == typeof(decimal)) { return Convert.ChangeType(str, type, CultureInfo.InvariantCulture); }
            if (typeof(IStringConvertable).IsAssignableFrom(type))
            {
                // The type needs a public parameterless constructor, and FromString then fills the
                // new instance.
                var obj = (IStringConvertable)Activator.CreateInstance(type);
                obj.FromString(str);
                return obj;
            }

            var itemType = ItemType(type);
            if (itemType != null)
            {
                // Empty text gives an empty list rather than a list holding one empty item.
                var items = str.Length == 0 ? new List<string>() : str.SplitCsvLine();
                var list = (IList)Activator.CreateInstance(typeof(List<>).MakeGenericType(itemType));
                foreach (var item in items) { list.Add(FromStr(item, itemType, null)); }
                if (type.IsArray)
                {
                    var array = Array.CreateInstance(itemType, list.Count);
                    list.CopyTo(array, 0);
                    return array;
                }
                // A List<X> target takes the built list as is. Another list type is created and
                // filled item by item.
                if (type.IsAssignableFrom(list.GetType())) { return list; }
                var ret = (IList)Activator.CreateInstance(type);
                foreach (var item in list) { ret.Add(item); }
                return ret;
            }

            return TypeDescriptor.GetConverter(type).ConvertFromInvariantString(str);
        }

        /// <summary>The item type of an array or list type; null for other types.</summary>
        static Type ItemType(Type type)
        {
            if (type == typeof(string)) { return null; }
            if (type.IsArray) { return type.GetElementType(); }
            // Only generic types that implement the non-generic IList match, such as List<int>
            // giving int. The IList<T> interface itself does not.
            if (type.IsGenericType && typeof(IList).IsAssignableFrom(type) && type.GetGenericArguments().Length == 1)
            {
                return type.GetGenericArguments()[0];
            }
            return null;
        }

        #endregion
    }
}
