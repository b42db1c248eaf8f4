/*
 * Keeps per-screen values as strings in one dictionary, which IniFlow reads and writes as the
 * "Values" dictionary. Set stores IniBase.ToStr of the value, and Get turns the string back with
 * IniBase.FromStr. Get returns the default when the key is absent or when the conversion throws.
 */
using System.Collections.Generic;

namespace Ralvero.Common.Data
{
    /// <summary>
    /// 画面ごとの値 (分割位置など) を保存する設定。
    /// A value is kept under "owner type name.key"; the config is usually a child of a program's config.
    /// </summary>
    public class AppValuesConfig : ConfigBase
    {
        readonly Dictionary<string, string> _Values = new Dictionary<string, string>();

        IniFlow<AppValuesConfig> Flow
        {
            get
            {
                var flow = new IniFlow<AppValuesConfig>(this);
                flow.AddDictionary(_Values, "Values");
                return flow;
            }
        }

        /// <summary>
        /// A string owner is used as the prefix as it stands, and any other owner gives its type
        /// name. With key "Split", owner "Main" gives "Main.Split", a MainForm gives
        /// "MainForm.Split", and a null owner gives just "Split".
        /// </summary>
        static string MakeKey(object owner, string key)
            => owner == null ? key : (owner as string ?? owner.GetType().Name) + "." + key;

        public T Get<T>(object owner, string key, T defaultValue)
        {
            if (_Values.TryGetValue(MakeKey(owner, key), out var str).Not()) { return defaultValue; }
            try { return (T)IniBase.FromStr(str, typeof(T), defaultValue); }
            catch (System.Exception) { return defaultValue; }
        }

        public void Set<T>(object owner, string key, T value)
        {
            _Values[MakeKey(owner, key)] = IniBase.ToStr(value, typeof(T));
        }

        protected override bool ReadInner(IniBase ini) => Flow.Read(ini);

        protected override bool WriteInner(IniBase ini, bool all) => Flow.Write(ini, all);
    }
}
