/*
 * Stores a single on/off switch for a feature and loads or saves it through an IniFlow that maps
 * Enabled with a default of false. The ReadInner and WriteInner overrides both delegate to that
 * flow, and the constructor calls Clear() before any read.
 */
using Ralvero.Common.Data;
using Ralvero.VALVARIO.NcLib;
using System.ComponentModel;

namespace Ralvero.VALVARIO.KMLL.Configs
{
    [TypeConverter(typeof(Common.UI.CommentPropertyConverter))]
    public class AiAlarmConfig : ConfigBase, IAiAlarmConfig
    {
        /// <summary>
        /// 機能を使用する
        /// </summary>
        public bool Enabled { get; set; } = false;

        public AiAlarmConfig()
        {
            Clear();
        }

        #region "Read/Write"

        /// <summary>
        /// Rebuilt on every access, so each read or write binds a fresh flow to this instance. The
        /// default given to Add matches the property initializer, so keep the two in step when
        /// changing it.
        /// </summary>
        IniFlow<AiAlarmConfig> Flow
        {
            get
            {
                IniFlow<AiAlarmConfig> flow = new IniFlow<AiAlarmConfig>(this);
                // ----------------------------------------------
                flow.Add(x => x.Enabled, false); // 機能を使用する
                // ----------------------------------------------
                return flow;
            }
        }

        protected override bool ReadInner(IniBase ini)
        {
            return Flow.Read(ini);
        }

        protected override bool WriteInner(IniBase ini, bool all)
        {
            return Flow.Write(ini, all);
        }

        #endregion
    }
}
