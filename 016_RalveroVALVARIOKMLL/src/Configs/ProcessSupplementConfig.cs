/*
 * Stores an enable switch and a source directory name for a feature, and loads or saves both
 * through an IniFlow with defaults of false and an empty string. The constructor calls Clear()
 * first.
 */
using Ralvero.Common.Data;
using System.ComponentModel;

namespace Ralvero.VALVARIO.KMLL.Configs
{
    [TypeConverter(typeof(Common.UI.CommentPropertyConverter))]
    public class ProcessSupplementConfig : ConfigBase
    {
        /// <summary>
        /// 機能を使用する
        /// </summary>
        public bool Enabled { get; set; } = false;

        /// <summary>
        /// 取得ファイルディレクトリ
        /// </summary>
        public string SrcDirName { get; set; } = "";

        public ProcessSupplementConfig()
        {
            Clear();
        }

        #region "Read/Write"

        /// <summary>
        /// A method rather than a property, but it works the same way: every read or write builds a
        /// new flow bound to this instance.
        /// </summary>
        IniFlow<ProcessSupplementConfig> GetFlow()
        {
            IniFlow<ProcessSupplementConfig> flow = new IniFlow<ProcessSupplementConfig>(this);
            // ----------------------------------------------
            flow.Add(x => x.Enabled, false); // 機能を使用する
            flow.Add(x => x.SrcDirName, ""); // 取得ファイルディレクトリ
            // ----------------------------------------------
            return flow;
        }

        protected override bool ReadInner(IniBase ini)
        {
            return GetFlow().Read(ini);
        }

        protected override bool WriteInner(IniBase ini, bool all)
        {
            return GetFlow().Write(ini, all);
        }

        #endregion
    }
}
