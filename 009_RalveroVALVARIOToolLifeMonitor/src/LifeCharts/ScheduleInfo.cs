using System;

namespace Ralvero.VALVARIO.ToolLifeMonitor.LifeCharts
{
    /// <summary>
    /// 加工予定情報（チャートのScheduleBarに表示される）
    /// </summary>
    class ScheduleInfo
    {
        /// <summary>
        /// 予定開始時刻
        /// </summary>
        public DateTime ProcessStart { get; set; }

        /// <summary>
        /// 予定終了時刻
        /// </summary>
        public DateTime ProcessEnd { get; set; }

        /// <summary>
        /// 加工名
        /// </summary>
        public string ProcessName { get; set; }

        /// <summary>
        /// パーツ名
        /// </summary>
        public string PartsNo { get; set; }
        /// <summary>
        /// 加工計算による予定を表すか
        /// </summary>
        public bool IsCalcSchedule { get; set; }
    }
}
