/*
 * Builds estimated machining schedules for the chart from database history. UpdateData runs at
 * most once an hour unless forced. It pulls three months of aggregated stop data and one month of
 * process-end records for the selected machines and caches both per machine id. CalcSchedule
 * combines those caches with the machine's current state into a median cycle time for the most
 * frequent process and a median stop time, and CreateSchedule repeats that cycle across the chart
 * window. UpdateData must run first, because CalcSchedule returns an empty list for machines with
 * no cached data.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using Ralvero.Common.Data;
using GalleVio;
using GalleVio.AutomaticProductionLoads;
using GalleVio.AzureDb;
using GalleVio.Mobile;
using Ralvero.VALVARIO.ViewerPluginBase;
using Ralvero.VALVARIO.ToolLifeMonitor.LifeCharts;

namespace Ralvero.VALVARIO.ToolLifeMonitor
{
    class ScheduleDbData
    {
        /// <summary>
        /// Resolved through Seq on every access, so Seq must be assigned before any schedule is
        /// built.
        /// </summary>
        private ChartConfig ChartConfig { get { return Seq.Config.ChartConfig; } }
        public ToolMonitorSeq Seq { get; set; }
        /// <summary>
        /// 前回スケジュールデータを取得した時刻
        /// </summary>
        private DateTime DestScheduleDataUpdateTime { get; set; }
        /// <summary>
        /// スケジュールデータを取得する間隔[時]
        /// </summary>
        private double ScheduleDataUpdateSpan { get { return 1d; } }
        /// <summary>
        /// 各設備の加工体積集計データリスト
        /// </summary>
        public Dictionary<string, List<AggregateProcessStop>> AggProcessStops { get; set; } = new Dictionary<string, List<AggregateProcessStop>>();
        /// <summary>
        /// 各設備の加工終了データ
        /// </summary>
        public Dictionary<string, List<ProcessEnd>> ProcessEndData { get; set; } = new Dictionary<string, List<ProcessEnd>>();

        public ScheduleDbData(ToolMonitorSeq seq)
        {
            Seq = seq;
        }

        public void UpdateData(bool doForce)
        {
            // DestScheduleDataUpdateTime starts at the DateTime default, so the first call always
            // fetches even without doForce.
            if (doForce.Not())
            {
                // 強制取得でなく、次の更新時間を経過していない場合はスキップ
                if (DateTime.Now < DestScheduleDataUpdateTime.AddHours(ScheduleDataUpdateSpan)) { return; }
            }
            // 加工体積集計
            var aggargs = new GalleVio.ServiceArgses.SearchAggProcessStopArgs();
            aggargs.SearchStart = DateTime.Now.AddMonths(-3);
            aggargs.SearchEnd = DateTime.Now;
            aggargs.McIds = Seq.SelectedMcInfos.Select(x => x.McId).ToList();
            var data = Program.Viewer.Service.SearchAggregateProcessStop(aggargs);
            // Both caches are replaced wholesale, so a machine missing from the new results drops
            // out and CalcSchedule treats it as having no data.
            AggProcessStops = data
                .GroupBy(x => x.McId)
                .ToDictionary(x => x.Key, x => x.ToList());

            // 加工終了データ
            var endCon =
                new GalleVio.AzureDb.SearchConditions.ProcessEndSearchCondition()
                {
                    Acending = false,
                    FromDate = DateTime.Now.AddMonths(-1),
                    ToDate = DateTime.Now,
                    SortColumn = "StartDate",
                    McIdFilterEnabled = true,
                    SelectedMcIdList = Seq.SelectedMcInfos.Select(x => x.McId).ToList()
                };
            // Requested newest-first by StartDate; CalcSchedule relies on this when it takes the
            // first record as the latest one.
            var datas = Program.Viewer.Service.SearchDwhProcessEnd(endCon, int.MaxValue, 0);
            ProcessEndData = 
                datas.ResultList.GroupBy(x => x.McId)
                .ToDictionary(x => x.Key, x => x.Cast<ProcessEnd>().ToList());
            // Stamped only after both queries return, so if a query throws, the old time stays and
            // the next call retries.
            DestScheduleDataUpdateTime = DateTime.Now;
        }

        public List<ScheduleInfo> CalcSchedule(string mcId)
        {
            var endData = ProcessEndData.ValueOrDefault(mcId);
            var aggData = AggProcessStops.ValueOrDefault(mcId);
            var state = Seq.CurrentMcState.FirstOrDefault(x => x.McId == mcId);

            // A machine with no entry gives null, and ?? true turns that into the same early empty
            // result as an empty list.
            if (endData?.Any().Not() ?? true) { return new List<ScheduleInfo>(); }
            if (aggData?.Any().Not() ?? true) { return new List<ScheduleInfo>(); }
            if (state == null) { return new List<ScheduleInfo>(); }
            var max = MostProcess(endData);
            var nextStopData =
                aggData.Where(x => x.NextAndPrevIsProcess())
                .ToList();
            if (nextStopData.Any().Not()) { return new List<ScheduleInfo>(); }

            var sInfo = new ScheduleCalcInfo();
            // Only records matching the most frequent key count, and a null CycleTime counts as 0
            // minutes, which pulls the median down.
            sInfo.ProcessTime =
                endData.Where(x => new AggProcessKey(x.WorkPartsNo, x.ProcessName, x.MainPrgNo).EqualsInfo(max))
                .Select(x => x.CycleTime ?? 0d)
                .ToList().Median();

            // A median of per-aggregate medians, taken only over stops that have processing on
            // both sides.
            sInfo.StopTime =
                nextStopData.Select(x => x.StopTimeMedian)
                .ToList().Median();
            sInfo.LastProcessEndDate = endData.First().EndDate;
            return CreateSchedule(sInfo, state);
        }

        /// <summary>
        /// 参照した中で最も加工回数が多い加工を返す
        /// </summary>
        /// <param name="endData"></param>
        /// <returns></returns>
        private AggProcessKey MostProcess(List<ProcessEnd> endData)
        {
            // Each unique key is compared against every record, so the cost grows with unique keys
            // times records.
            var keys =
                endData.Select(x => new AggProcessKey(x.WorkPartsNo, x.ProcessName, x.MainPrgNo))
                .ToList();
            var uniqueKeys =
                keys.Distinct((x, y) => x.EqualsInfo(y)).ToList();
            var counts = new Dictionary<AggProcessKey, int>();
            foreach (var key in uniqueKeys)
            {
                counts.Add(key, keys.Count(x => x.EqualsInfo(key)));
            }
            var max =
                counts.OrderByDescending(x => x.Value).FirstOrDefault();
            // endData is non-empty at the only call site, so counts holds at least one entry here.
            return max.Key;
        }

        /// <summary>
        /// 設備状態から予定加工リストを作る
        /// </summary>
        /// <param name="mcState">設備状態</param>
        private List<ScheduleInfo> CreateSchedule(ScheduleCalcInfo info, McStateDetail mcState)
        {
            var minDate = DateTime.Now.AddHours(-ChartConfig.ChartMinHour);
            var maxDate = DateTime.Now.AddHours(ChartConfig.ChartMaxHour);
            // 1周期の長さが0以下なら予定を作れない
            if (info.ProcessTime + info.StopTime <= 0) { return new List<ScheduleInfo>(); }

            DateTime current;
            // A default StartDate means the state carries no start time, so the anchor is
            // estimated from the last end instead.
            if (mcState.StartDate != default(DateTime))
            {
                current = mcState.StartDate;
            }
            else
            {
                // 最後の加工終了日から加工時間を引いた時刻を加工開始とする
                current = info.LastProcessEndDate.AddMinutes(-info.ProcessTime);
            }

            // Steps back by whole cycles until the time is at or below minDate, keeping the
            // anchor's phase. With ProcessTime 30, StopTime 10, anchor 10:00 and minDate 8:00, it
            // walks 9:20, 8:40, 8:00 and stops.
            while (current > minDate)
            {
                // 停止間隔を減算する
                current = current.AddMinutes(-info.StopTime);
                // 加工時間を減算して前の加工開始日を計算
                current = current.AddMinutes(-info.ProcessTime);
            }

            var endDate = current;
            var ret = new List<ScheduleInfo>();
            while (true)
            {
                // 開始時刻が表示範囲の下限-加工時間*2より後なら予定に追加
                if (endDate > minDate.AddMinutes(-info.ProcessTime * 2))
                {
                    // Only the times and IsCalcSchedule are set; ProcessName and PartsNo stay
                    // unset.
                    var wk = new ScheduleInfo();
                    wk.IsCalcSchedule = true;
                    wk.ProcessStart = endDate;
                    wk.ProcessEnd = endDate.AddMinutes(info.ProcessTime);
                    ret.Add(wk);
                    // Continuing the example with maxDate 12:00, bars start every 40 minutes from
                    // 8:00. The loop ends after adding 12:00–12:30, so the last bar always crosses
                    // the upper bound.
                    if (wk.ProcessEnd > maxDate)
                    {
                        // 加工終了日が表示範囲の上限を超えたら抜ける
                        break;
                    }
                }
                // 次の加工開始を計算
                current = endDate.AddMinutes(info.ProcessTime);
                // The next start is the previous start plus ProcessTime plus StopTime.
                endDate = current.AddMinutes(info.StopTime);
            }

            return ret;
        }

        /// <summary>
        /// 計算用の情報を保持するクラス
        /// </summary>
        private class ScheduleCalcInfo
        {
            /// <summary>
            /// ProcessTime and StopTime are in minutes, because CreateSchedule passes them to
            /// AddMinutes.
            /// </summary>
            public double ProcessTime { get; set; }
            public double StopTime { get; set; }
            public DateTime LastProcessEndDate { get; set; }
        }

        /// <summary>
        /// Carries the parts number, process name and main program of a process-end record so that
        /// records can be grouped with EqualsInfo.
        /// </summary>
        private class AggProcessKey : IProcessInfo
        {
            public string PartsNum { get; }
            public string ProcessName { get; }
            public string MainProgramName { get; }

            public AggProcessKey(string partsNum, string processName, string prgName)
            {
                PartsNum = partsNum;
                ProcessName = processName;
                MainProgramName = prgName;
            }
        }
    }
}
