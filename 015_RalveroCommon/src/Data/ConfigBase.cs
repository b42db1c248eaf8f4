using System;
using System.IO;
using System.Linq;

namespace Ralvero.Common.Data
{
    /// <summary>
    /// 設定の基底クラス。
    /// A config reads and writes itself through an IniBase (ReadInner/WriteInner); a file path
    /// gets an IniOnMemory (CreateIni). Clone, CopyFrom and Clear go through an ini in memory,
    /// so they copy exactly what the config saves. Serializable (it holds no fields), so that a
    /// server's data contract can be a config.
    /// </summary>
    [Serializable]
    public abstract class ConfigBase
    {
        #region Pathes

        /// <summary>Read() と Write() のファイル</summary>
        protected virtual string DefaultFilePath => "";

        protected virtual IniBase CreateIni(string path) => new IniOnMemory(path);

        #endregion

        #region Read-Write

        protected abstract bool ReadInner(IniBase ini);

        protected abstract bool WriteInner(IniBase ini, bool all);

        /// <summary>値を検証し、範囲外なら直します</summary>
        public virtual void Validate()
        {
        }

        public bool Read() => Read(DefaultFilePath);

        public bool Read(FileInfo file) => Read(file.FullName);

        /// <summary>Reads the file; a missing file leaves the defaults. False when reading failed.</summary>
        public bool Read(string path)
        {
            try
            {
                using (var ini = CreateIni(path))
                {
                    return Read(ini);
                }
            }
            catch (Exception ex)
            {
                Log.Add("ConfigBase.Read " + path, ex);
                return false;
            }
        }

        /// <summary>Reads from the ini's current section, then validates.</summary>
        public bool Read(IniBase ini)
        {
            if (ReadInner(ini).Not()) { return false; }
            Validate();
            return true;
        }

        public bool Write() => Write(DefaultFilePath);

        public bool Write(FileInfo file) => Write(file.FullName);

        /// <summary>Writes every value into the file (other keys in it stay).</summary>
        public bool Write(string path)
        {
            try
            {
                var dir = Path.GetDirectoryName(path);
                if (dir.IsNullOrEmpty().Not()) { Directory.CreateDirectory(dir); }
                using (var ini = CreateIni(path))
                {
                    return Write(ini, true);
                }
            }
            catch (Exception ex)
            {
                Log.Add("ConfigBase.Write " + path, ex);
                return false;
            }
        }

        public bool Write(IniBase ini, bool all) => WriteInner(ini, all);

        /// <summary>Reads this config from its own sections under key (below the ini's current section).</summary>
        public bool ReadChild(IniBase ini, string key)
            => InChild(ini, key, () => Read(ini));

        /// <summary>Writes this config into its own sections under key.</summary>
        public bool WriteChild(IniBase ini, bool all, string key)
            => InChild(ini, key, () => Write(ini, all));

        public bool WriteChild(IniBase ini, string key) => WriteChild(ini, true, key);

        static bool InChild(IniBase ini, string key, System.Func<bool> func)
        {
            var section = ini.Section;
            var subKey = ini.SubKey;
            ini.SubKey = IniBase.Combine(ini.FullSection, key);
            ini.Section = "";
            try
            {
                return func();
            }
            finally
            {
                ini.SubKey = subKey;
                ini.Section = section;
            }
        }

        #endregion

        #region Copy

        /// <summary>The saved form of this config, as ini text.</summary>
        public IniOnMemory ToIni()
        {
            var ini = new IniOnMemory();
            Write(ini, true);
            ini.Section = "";
            ini.SubKey = "";
            return ini;
        }

        /// <summary>The saved form of this config as ini text (for comparing and storing).</summary>
        public string ToConfigString()
        {
            using (var ini = ToIni()) { return ini.ToStrings().JoinStr("\n"); }
        }

        /// <summary>Reads what ToConfigString gave, from the top as ToIni leaves it (FromStrings stops in the last section).</summary>
        public bool ReadConfigString(string text)
        {
            using (var ini = new IniOnMemory())
            {
                ini.FromStrings((text ?? "").Split('\n'));
                ini.Section = "";
                ini.SubKey = "";
                return Read(ini);
            }
        }

        /// <summary>Copies what src saves into this config.</summary>
        public virtual void CopyFrom(ConfigBase src)
        {
            using (var ini = src.ToIni())
            {
                Read(ini);
            }
        }

        /// <summary>A new config of the same type holding the same saved values.</summary>
        public virtual ConfigBase Clone()
        {
            var ret = (ConfigBase)Activator.CreateInstance(GetType(), true);
            ret.CopyFrom(this);
            return ret;
        }

        /// <summary>Sets every saved value back to its default.</summary>
        public virtual void Clear()
        {
            using (var ini = new IniOnMemory())
            {
                Read(ini);
            }
        }

        /// <summary>True when both save the same values.</summary>
        public bool EqualsConfig(ConfigBase other)
        {
            if (other == null) { return false; }
            using (var a = ToIni())
            using (var b = other.ToIni())
            {
                return a.Equals(b);
            }
        }

        /// <summary>A config equals another of its type that saves the same values.</summary>
        public override bool Equals(object obj)
            => ReferenceEquals(this, obj) || (obj is ConfigBase other && other.GetType() == GetType() && EqualsConfig(other));

        /// <summary>From the type and the saved values (in any order), as Equals compares them.</summary>
        public override int GetHashCode()
        {
            using (var ini = ToIni())
            {
                return ini.ToStrings().Aggregate(GetType().GetHashCode(), (hash, line) => hash ^ StringComparer.Ordinal.GetHashCode(line));
            }
        }

        #endregion
    }
}
