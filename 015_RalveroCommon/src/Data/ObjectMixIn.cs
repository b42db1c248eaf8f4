using System;
using System.Collections;
using System.Linq;
using System.Reflection;

namespace Ralvero.Common
{
    public static class ObjectMixIn
    {
        /// <summary>値による分岐を始めます (the static form of value.Switch())</summary>
        public static SwitchResult<TValue> Switch<TValue>(TValue value) => new SwitchResult<TValue>(value);
    }
}

namespace Ralvero.Common.Data
{
    public static class ObjectMixIn
    {
        /// <summary>値による分岐を始めます: value.Switch().Case(a, ...).Case(b, ...).Default(...)</summary>
        public static SwitchResult<TValue> Switch<TValue>(this TValue value) => new SwitchResult<TValue>(value);

        /// <summary>The value, or a cancel (leaving the job) when it is null (e.g. a dialog closed without choosing).</summary>
        public static T IfNullThenCancel<T>(this T value) where T : class
        {
            if (value == null) { Err.Common.ThrowCancel(); }
            return value;
        }

        /// <summary>値が候補のどれかと等しいか</summary>
        public static bool EqualsAny<T>(this T value, params T[] candidates) => candidates.Any(x => Equals(value, x));

        /// <summary>A new T holding the values of the object's properties of the same names.</summary>
        public static T Clone<T>(this object src) where T : new() => NameBasedConverter.Clone<T>(src);

        /// <summary>A deep copy made by writing the object with a DataContractSerializer and reading it back.</summary>
        public static T CloneByDataContractSerializer<T>(this T obj)
        {
            if (obj == null) { return default(T); }
            var serializer = new System.Runtime.Serialization.DataContractSerializer(obj.GetType());
            using (var stream = new System.IO.MemoryStream())
            {
                serializer.WriteObject(stream, obj);
                stream.Position = 0;
                return (T)serializer.ReadObject(stream);
            }
        }

        public static T? ToNullable<T>(this T value) where T : struct => value;

        /// <summary>The object's public properties as "prefix.Name" and their values (for a report).</summary>
        public static KeyValueList<string, string> GetDumpKeyValueList(this object value, string prefix)
        {
            var list = new KeyValueList<string, string>();
            if (value == null) { return list; }
            foreach (var p in value.GetType().GetProperties(BindingFlags.Public | BindingFlags.Instance).Where(x => x.CanRead && x.GetIndexParameters().Length == 0))
            {
                object v;
                try { v = p.GetValue(value); }
                catch (Exception) { continue; }
                var text = v is IEnumerable e && (v is string).Not() ? string.Join(",", e.Cast<object>()) : v?.ToString() ?? "";
                list.Add(prefix + "." + p.Name, text);
            }
            return list;
        }

        /// <summary>値が既定値 (default) か</summary>
        public static bool IsDefault<T>(this T value) => Equals(value, default(T));

        /// <summary>Replaces a value by another through the setter, and runs changed, when they differ.</summary>
        public static void Set<T>(this T current, T value, System.Action<T> setter, System.Action changed)
        {
            if (Equals(current, value)) { return; }
            setter(value);
            changed?.Invoke();
        }

        /// <summary>"Name=Value Name=Value ..." of the object's public properties (for logs).</summary>
        public static string GetDump(this object obj)
        {
            if (obj == null) { return "null"; }
            var type = obj.GetType();
            if (type.IsPrimitive || obj is string || obj is Enum || obj is DateTime || obj is decimal) { return obj.ToString(); }
            if (obj is IEnumerable items) { return "[" + string.Join(",", items.Cast<object>().Select(x => x?.ToString() ?? "null")) + "]"; }
            return string.Join(" ", type.GetProperties(BindingFlags.Public | BindingFlags.Instance)
                .Where(p => p.GetIndexParameters().Length == 0)
                .Select(p =>
                {
                    object v;
                    try { v = p.GetValue(obj); }
                    catch (Exception) { v = "?"; }
                    return p.Name + "=" + (v is IEnumerable e && (v is string).Not() ? "[" + string.Join(",", e.Cast<object>()) + "]" : v?.ToString() ?? "null");
                }));
        }
    }
}
