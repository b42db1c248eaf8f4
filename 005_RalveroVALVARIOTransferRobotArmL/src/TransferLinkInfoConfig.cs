using System.Collections.Generic;
using System.Linq;
using Ralvero.Common.Data;

namespace Ralvero.VALVARIO.TransferRobotArmLinkPlugin
{
    /// <summary>
    /// 搬送ロボット連携設定: the link of one transfer robot to its machines (stored on the server as ini text in
    /// TransferLinkInfo.Config).
    /// </summary>
    public class TransferLinkInfoConfig : ConfigBase
    {
        /// <summary>設定名称</summary>
        public string InfoName { get; set; } = "";
        /// <summary>設定が有効か</summary>
        public bool IsEnabled { get; set; } = true;
        /// <summary>停止事前移動開始時間[分] (-1: not set)</summary>
        public double PreMovementMinForStop { get; set; } = -1;
        /// <summary>待機中別設備移動時間[分] (-1: not set)</summary>
        public double StandbyTimeoutMin { get; set; } = -1;
        /// <summary>停止予測外れ時間[分] (-1: not set)</summary>
        public double OutStopForecastMin { get; set; } = -1;
        /// <summary>異常通知メールアドレス</summary>
        public List<string> NotificationAddressList { get; set; } = new List<string>();
        /// <summary>設備別設定 (machine id → its settings)</summary>
        public Dictionary<string, McLinkConfig> McConfigs { get; } = new Dictionary<string, McLinkConfig>();

        /// <summary>Range of the minute settings.</summary>
        public Range<double> MinRange => new Range<double>(0, 9999);

        /// <summary>Range of the station numbers.</summary>
        public Range<int> StationNoRange => new Range<int>(0, 999);

        private IniFlow<TransferLinkInfoConfig> Flow
        {
            get
            {
                var flow = new IniFlow<TransferLinkInfoConfig>(this);
                flow.Add(x => x.InfoName, "");
                flow.Add(x => x.IsEnabled, true);
                flow.Add(x => x.PreMovementMinForStop, -1d);
                flow.Add(x => x.StandbyTimeoutMin, -1d);
                flow.Add(x => x.OutStopForecastMin, -1d);
                flow.Add(x => x.NotificationAddressList, new List<string>());
                flow.AddConfigDictionary(McConfigs, nameof(McConfigs));
                return flow;
            }
        }

        protected override bool ReadInner(IniBase ini) => Flow.Read(ini);

        protected override bool WriteInner(IniBase ini, bool all) => Flow.Write(ini, all);

        /// <summary>Reads the settings from their ini text (as TransferLinkInfo.Config holds them).</summary>
        public static TransferLinkInfoConfig FromConfigString(string text)
        {
            var ret = new TransferLinkInfoConfig();
            ret.ReadConfigString(text);
            return ret;
        }
    }

    /// <summary>設備別設定: where the robot waits for the machine and what it does when the machine stops between processes.</summary>
    public class McLinkConfig : ConfigBase
    {
        /// <summary>待機ステーションNo (-1: not set)</summary>
        public int StandbyStationNo { get; set; } = -1;
        /// <summary>工程間停止時連携</summary>
        public bool ProcessStopLinkEnabled { get; set; }
        /// <summary>動作ステーションNo (-1: not set)</summary>
        public int ProcessStopStationNo { get; set; } = -1;
        /// <summary>実行StyleNo (-1: not set)</summary>
        public int ProcessStopExecStyleNo { get; set; } = -1;

        private IniFlow<McLinkConfig> Flow
        {
            get
            {
                var flow = new IniFlow<McLinkConfig>(this);
                flow.Add(x => x.StandbyStationNo, -1);
                flow.Add(x => x.ProcessStopLinkEnabled, false);
                flow.Add(x => x.ProcessStopStationNo, -1);
                flow.Add(x => x.ProcessStopExecStyleNo, -1);
                return flow;
            }
        }

        protected override bool ReadInner(IniBase ini) => Flow.Read(ini);

        protected override bool WriteInner(IniBase ini, bool all) => Flow.Write(ini, all);
    }
}
