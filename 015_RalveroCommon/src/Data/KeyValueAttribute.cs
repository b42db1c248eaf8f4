/*
 * Attaches any number of key/value pairs to a member or enum value and reads them back by
 * reflection, as a list of attributes, as a dictionary or as one value with a fallback. The enum
 * overloads look up the field for the value and then use the MemberInfo forms.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.Linq;
using System.Reflection;


namespace Ralvero.Common.Data
{
    /// <summary>L[lAg͂B</summary>
    /// <remarks>ʂɂȂȂ悤ɍ\bhB</remarks>
    [AttributeUsage(AttributeTargets.All, AllowMultiple = true)]
    public sealed class KeyValueAttribute : Attribute
    {
        public KeyValueAttribute(string key, object value)
        {
            this.Key = key;
            this.Value = value;
        }

        public string Key
        {
            get;
        }

        public object Value
        {
            get;
        }

        static IList<KeyValueAttribute> GetAttributes(MemberInfo element)
        {
            // Inherited attributes are included because of the true argument.
            return element.GetCustomAttributes(typeof(KeyValueAttribute), true).Cast<KeyValueAttribute>().ToList();
        }

        /// <summary>񋓌^̗񋓒l̃L[lA^܂B</summary>
        /// <param name="value">IΏۂƂȂ񋓌^̒l</param>
        /// <returns>Attribute Ă񋓌^̒lɕt^܂B</returns>
        public static IList<KeyValueAttribute> GetAttributes(Enum value)
        {
            var FieldInfo = value.FieldInfo();
            return GetAttributes(FieldInfo);
        }

        /// <summary>Attribute𓾂܂B</summary>
        public static Dictionary<string, object> GetDictionary(MemberInfo element)
        {
            // Two attributes with the same key on one member make ToDictionary throw
            // ArgumentException.
            return GetAttributes(element).ToDictionary(x => x.Key, x => x.Value);
        }

        public static Dictionary<string, object> GetDictionary(Enum value)
        {
            var FieldInfo = value.FieldInfo();
            return GetDictionary(FieldInfo);
        }

        static T ValueOrDefault<T>(MemberInfo element, string key, T defaultValue)
        {
            // A missing key returns defaultValue, and a stored value of a type other than T makes
            // the cast throw InvalidCastException.
            return (T)GetDictionary(element).ValueOrDefault(key, (object)defaultValue);
        }

        /// <summary>񋓌^̒l Key OřΉlȂΈꎞĈ󂯓ꂽlԂB</summary>
        /// <param name="value">IΏۂƂȂ񋓌^̒l</param>
        /// <param name="key">Attribute̐Nԍ</param>
        /// <param name="defaultValue">LtAg͂ȂꍇܓꂽlB</param>
        public static T ValueOrDefault<T>(Enum value, string key, T defaultValue)
        {
            var FieldInfo = value.FieldInfo();
            return ValueOrDefault(FieldInfo, key, defaultValue);
        }
    }
}
