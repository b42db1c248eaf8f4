using System;
using System.Collections.Generic;
using System.Linq;
using System.Linq.Expressions;
using System.Reflection;

namespace Ralvero.Common.Data
{
    /// <summary>
    /// 設定の読み書き手順。
    /// A list of steps, each of which reads or writes one thing of the owner; Read and Write run
    /// them in order. A step added while the flow runs (from AddAction/AddRead/AddWrite) runs right
    /// after the step that added it, for that run only.
    /// </summary>
    public class IniFlow<T>
    {
        class Step
        {
            public System.Action Read;
            public System.Action Write;
        }

        readonly List<Step> _Steps = new List<Step>();
        List<Step> _Inserted;

        public IniFlow(T owner)
        {
            Owner = owner;
        }

        public T Owner { get; }

        /// <summary>The ini of the run in progress.</summary>
        public IniBase Ini { get; private set; }

        /// <summary>The "all" flag of the write in progress.</summary>
        public bool All { get; private set; }

        bool IsReading { get; set; }

        void AddStep(System.Action read, System.Action write)
        {
            var step = new Step { Read = read, Write = write };
            (_Inserted ?? _Steps).Add(step);
        }

        #region Run

        public bool Read(IniBase ini) => Run(ini, true, true);

        public bool Write(IniBase ini, bool all) => Run(ini, false, all);

        bool Run(IniBase ini, bool read, bool all)
        {
            var oldIni = Ini;
            var oldAll = All;
            var oldReading = IsReading;
            var oldInserted = _Inserted;
            Ini = ini;
            All = all;
            IsReading = read;
            var section = ini.Section;
            try
            {
                var steps = _Steps.ToList();
                for (int i = 0; i < steps.Count; i++)
                {
                    _Inserted = new List<Step>();
                    (read ? steps[i].Read : steps[i].Write)?.Invoke();
                    steps.InsertRange(i + 1, _Inserted);
                }
                return true;
            }
            finally
            {
                ini.Section = section;
                _Inserted = oldInserted;
                Ini = oldIni;
                All = oldAll;
                IsReading = oldReading;
            }
        }

        #endregion

        #region Steps

        /// <summary>Reads and writes the property under its own name.</summary>
        /// <param name="save">false: the value is not saved, and reading sets it to defaultValue.</param>
        public void Add<TValue>(Expression<Func<T, TValue>> property, TValue defaultValue = default, bool save = true)
        {
            var prop = GetProperty(property);
            AddStep(
                () => prop.SetValue(Owner, save ? Ini.GetValue(prop.Name, defaultValue) : defaultValue),
                () => { if (save) { Ini.SetValue(prop.Name, (TValue)prop.GetValue(Owner)); } });
        }

        /// <summary>As Add, with the text kept encrypted (CryptoString) in the ini.</summary>
        public void AddCrypto(Expression<Func<T, string>> property, string defaultValue = "")
        {
            var prop = GetProperty(property);
            AddStep(
                () =>
                {
                    var str = Ini.GetValue(prop.Name, "");
                    prop.SetValue(Owner, str.IsNullOrEmpty() ? defaultValue : CryptoString.Decrypto(str));
                },
                () => Ini.SetValue(prop.Name, CryptoString.Encrypto((string)prop.GetValue(Owner) ?? "")));
        }

        /// <summary>The following steps read and write in this section.</summary>
        public void AddSection(string section)
        {
            AddStep(() => Ini.Section = section, () => Ini.Section = section);
        }

        /// <summary>The child config is kept in its own sections under key.</summary>
        public void AddChildConfig(ConfigBase config, string key)
        {
            AddStep(() => config.ReadChild(Ini, key), () => config.WriteChild(Ini, All, key));
        }

        /// <summary>Same as AddChildConfig.</summary>
        public void AddConfig(ConfigBase config, string key) => AddChildConfig(config, key);

        /// <summary>A list of configs: its count under key, then each item as child "key\i". Reading rebuilds the list.</summary>
        public void AddConfigList<TConfig>(List<TConfig> list, string key) where TConfig : ConfigBase, new()
        {
            AddStep(
                () =>
                {
                    var count = Ini.GetValue(key + ".Count", 0);
                    list.Clear();
                    for (int i = 0; i < count; i++)
                    {
                        var item = new TConfig();
                        item.ReadChild(Ini, key + "\\" + i);
                        list.Add(item);
                    }
                },
                () =>
                {
                    Ini.SetValue(key + ".Count", list.Count);
                    for (int i = 0; i < list.Count; i++)
                    {
                        list[i].WriteChild(Ini, All, key + "\\" + i);
                    }
                });
        }

        /// <summary>A dictionary of configs, read into place: its keys under key, then each config as child "key\k".</summary>
        public void AddConfigDictionary<TKey, TConfig>(IDictionary<TKey, TConfig> dic, string key) where TConfig : ConfigBase, new()
        {
            AddStep(
                () =>
                {
                    var keys = Ini.GetValue(key + ".Keys", new List<TKey>());
                    foreach (var k in keys)
                    {
                        if (dic.TryGetValue(k, out var config).Not())
                        {
                            config = new TConfig();
                            dic.Add(k, config);
                        }
                        config.ReadChild(Ini, key + "\\" + IniBase.ToStr(k, typeof(TKey)));
                    }
                },
                () =>
                {
                    Ini.SetValue(key + ".Keys", dic.Keys.ToList());
                    foreach (var pair in dic)
                    {
                        pair.Value.WriteChild(Ini, All, key + "\\" + IniBase.ToStr(pair.Key, typeof(TKey)));
                    }
                });
        }

        /// <summary>A dictionary of plain values in its own section "key": one ini key per entry.</summary>
        public void AddDictionary<TKey, TValue>(IDictionary<TKey, TValue> dic, string key)
        {
            AddStep(
                () => InSection(key, () =>
                {
                    dic.Clear();
                    foreach (var pair in Ini.GetItems())
                    {
                        dic[(TKey)IniBase.FromStr(pair.Key, typeof(TKey), null)] = (TValue)IniBase.FromStr(pair.Value, typeof(TValue), default(TValue));
                    }
                }),
                () => InSection(key, () =>
                {
                    // The section holds what the dictionary holds: a removed entry leaves the file too.
                    foreach (var old in Ini.GetItems().Keys)
                    {
                        (Ini as IniOnMemory)?.RemoveKey(old);
                    }
                    foreach (var pair in dic)
                    {
                        Ini.SetValue(IniBase.ToStr(pair.Key, typeof(TKey)), pair.Value);
                    }
                }));
        }

        void InSection(string key, System.Action action)
        {
            var section = Ini.Section;
            var subKey = Ini.SubKey;
            Ini.SubKey = IniBase.Combine(Ini.FullSection, key);
            Ini.Section = "";
            try { action(); }
            finally
            {
                Ini.SubKey = subKey;
                Ini.Section = section;
            }
        }

        /// <summary>Runs only when reading.</summary>
        public void AddRead(Action action) => AddStep(() => action(), null);

        /// <summary>Runs only when writing.</summary>
        public void AddWrite(Action action) => AddStep(null, () => action());

        /// <summary>Runs when reading and when writing.</summary>
        public void AddAction(Action action) => AddStep(() => action(), () => action());

        /// <summary>Runs the steps of another flow (e.g. the base class's) at this point.</summary>
        public void AddFlow<TBase>(IniFlow<TBase> flow)
        {
            AddStep(() => flow.Read(Ini), () => flow.Write(Ini, All));
        }

        #endregion

        static PropertyInfo GetProperty<TValue>(Expression<Func<T, TValue>> property)
        {
            var body = property.Body;
            if (body is UnaryExpression unary) { body = unary.Operand; }
            if (body is MemberExpression member && member.Member is PropertyInfo prop) { return prop; }
            throw Exceptions.ArgumentInvalid(nameof(property));
        }
    }
}
