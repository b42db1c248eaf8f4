/*
 * Holds one span of program execution (begin and end time, block, log number and program name) and
 * reads and writes it as ini text through ConfigBase, using a flow that binds each property to its
 * key.
 */
using System;
using Ralvero.Common.Data;

namespace Ralvero.VALVARIO.KMLib.Mc
{
    /// <summary>プログラムの実行区間</summary>
    public class PrgSpan : ConfigBase, IPrgSpanCommon, IDateTimeRange
    {
        /// <summary>ログ番号がないこと</summary>
        public const int InvalidLogNo = -1;

        public DateTime BeginDate { get; set; }
        public DateTime EndDate { get; set; }
        public int BlockNo { get; set; }
        public int LogNo { get; set; }
        public string PrgName { get; set; } = "";

        /// <summary>
        /// The flow is rebuilt on each access and bound to this instance; note that LogNo is
        /// registered with a default of 0, not InvalidLogNo.
        /// </summary>
        private IniFlow<PrgSpan> Flow
        {
            get
            {
                var flow = new IniFlow<PrgSpan>(this);
                flow.Add(x => x.BeginDate, default(DateTime));
                flow.Add(x => x.EndDate, default(DateTime));
                flow.Add(x => x.BlockNo, 0);
                flow.Add(x => x.LogNo, 0);
                flow.Add(x => x.PrgName, "");
                return flow;
            }
        }

        protected override bool ReadInner(IniBase ini) => Flow.Read(ini);

        protected override bool WriteInner(IniBase ini, bool all) => Flow.Write(ini, all);
    }
}
