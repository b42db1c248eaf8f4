/*
 * Holds the per-group and per-machine results of the aggregation, and the helpers that read them
 * by aggregate type. AlarmAggregateData and AlarmAnalyzeResult both keep early and late counts in
 * a private CountIncreaseRate, which turns them into a percentage change. AlarmAnalyzeResult
 * computes its machine-wide totals once in its constructor from the summaries it is given. The
 * mix-in maps each AlarmAggregateType to a metric, a resource header and a key string.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using Ralvero.Common.Data;
using GalleVio.AzureDb.Plugin;
using static Ralvero.VALVARIO.AlarmAnalyzerPlugin.ViewerPlugin;

namespace Ralvero.VALVARIO.AlarmAnalyzerPlugin
{
    public class AlarmAggregateData
    {
        /// <summary>
        /// Defaults to empty so that blank filler entries in the rankings still carry text.
        /// </summary>
        public string No { get; set; } = "";

        public string Content { get; set; } = "";

        public int TotalCount { get; set; }

        public double CountIncreaseRate => this.CountIncreaseRateInfo.Value;

        /// <summary>
        /// The counter lives in CountIncreaseRateInfo, so CountIncreaseRate always reflects the
        /// current EarlyCount and LateCount.
        /// </summary>
        public int EarlyCount
        {
            get => this.CountIncreaseRateInfo.EarlyCount;
            set => this.CountIncreaseRateInfo.EarlyCount = value;
        }

        public int LateCount
        {
            get => this.CountIncreaseRateInfo.LateCount;
            set => this.CountIncreaseRateInfo.LateCount = value;
        }

        public TimeSpan TotalTimeSpan { get; set; } = TimeSpan.Zero;

        /// <summary>
        /// Total alarm duration in hours, the value ranked for TotalTime; 90 minutes gives 1.5.
        /// </summary>
        public double TotalTime => this.TotalTimeSpan.TotalHours;

        private CountIncreaseRate CountIncreaseRateInfo { get; } = new CountIncreaseRate();
    }

    internal class CountIncreaseRate
    {
        public int EarlyCount { get; set; }

        public int LateCount { get; set; }

        public double Value
        {
            get
            {
                // Percentage change from the early half to the late half: early 4 and late 8 give
                // (8/4 − 1) × 100 = 100, and equal counts give 0; any result IsValue rejects, such
                // as one from a zero EarlyCount, is returned as NaN instead.
                var value = (LateCount.ToDbl() / this.EarlyCount - 1.0) * 100.0;
                return value.IsValue() ? value : double.NaN;
            }
        }
    }

    public class AlarmAnalyzeResult
    {
        public string McId { get; }

        public Dictionary<AlarmKey, AlarmSummary> SummaryDatas { get; }

        public Dictionary<AlarmAggregateType, List<AlarmAggregateData>> TopData { get; }

        /// <summary>
        /// Uses the summed counts of all groups, not an average of group rates: groups with
        /// early/late 1/3 and 3/1 sum to 4/4, which gives 0.
        /// </summary>
        public double AllCountIncreaseRate => this.CountIncreaseRate.Value;

        private CountIncreaseRate CountIncreaseRate { get; set; }

        public int AllTotalCount { get; }

        public double AllTotalTime { get; }

        public AlarmAnalyzeResult(string mcId, Dictionary<AlarmKey, AlarmSummary> summarys, Dictionary<AlarmAggregateType, List<AlarmAggregateData>> topDatas)
        {
            this.McId = mcId;
            this.SummaryDatas = summarys;
            this.TopData = topDatas;

            // All totals are read from the summaries here, once, so later changes to SummaryDatas
            // do not update them.
            this.CalcIncreaseRateInfo();

            this.AllTotalCount = this.SummaryDatas.Values.Select(x => x.AggregateData.TotalCount).Sum();

            this.AllTotalTime = this.SummaryDatas.Values.Select(x => x.AggregateData.TotalTime).Sum();
        }

        private void CalcIncreaseRateInfo()
        {
            var early = this.SummaryDatas.Values.Select(x => x.AggregateData.EarlyCount).Sum();
            var late = this.SummaryDatas.Values.Select(x => x.AggregateData.LateCount).Sum();
            this.CountIncreaseRate = new CountIncreaseRate { EarlyCount = early, LateCount = late };
        }
    }

    /// <summary>
    /// Serves as the grouping and dictionary key; two keys are equal when both AlarmNo and AlarmMsg
    /// match under default struct equality.
    /// </summary>
    public struct AlarmKey
    {
        public AlarmKey(string alarmNo, string alarmMsg)
        {
            this.AlarmNo = alarmNo;
            this.AlarmMsg = alarmMsg;
        }

        public string AlarmNo { get; set; }
        public string AlarmMsg { get; set; }

        public string ToGraphSeriesTitle()
        {
            // AlarmNo "12" with message "Overheat" gives "12. Overheat".
            return $"{this.AlarmNo}. {this.AlarmMsg}";
        }
    }

    public static class AlarmAggregateTypeMixIn
    {
        public static List<AlarmAggregateType> GetAll() => Ralvero.Common.Data.EnumMixIn.GetAll<AlarmAggregateType>();

        /// <summary>
        /// Supplies the metric that AggregateSeq ranks groups by, and throws for any type not
        /// listed.
        /// </summary>
        public static double GetValue(this AlarmAggregateData data, AlarmAggregateType type)
        {
            switch (type)
            {
                case AlarmAggregateType.CountIncreaseRate:
                    return data.CountIncreaseRate;
                case AlarmAggregateType.TotalCount:
                    return data.TotalCount;
                case AlarmAggregateType.TotalTime:
                    return data.TotalTime;
                default:
                    throw new ArgumentOutOfRangeException();
            }
        }

        /// <summary>
        /// Column header text looked up by index in the resource table under the AlarmAggregateType
        /// name.
        /// </summary>
        public static string HeaderStr(this AlarmAggregateType type)
        {
            switch (type)
            {
                case AlarmAggregateType.CountIncreaseRate:
                    return ResStr(1);
                case AlarmAggregateType.TotalCount:
                    return ResStr(2);
                case AlarmAggregateType.TotalTime:
                    return ResStr(3);
                default:
                    throw new ArgumentOutOfRangeException(nameof(type), type, null);
            }
        }

        /// <summary>
        /// Returns the member's own name as a string key.
        /// </summary>
        public static string Key(this AlarmAggregateType type)
        {
            switch (type)
            {
                case AlarmAggregateType.CountIncreaseRate:
                    return nameof(AlarmAggregateType.CountIncreaseRate);
                case AlarmAggregateType.TotalCount:
                    return nameof(AlarmAggregateType.TotalCount);
                case AlarmAggregateType.TotalTime:
                    return nameof(AlarmAggregateType.TotalTime);
                default:
                    throw new ArgumentOutOfRangeException(nameof(type), type, null);
            }
        }

        private static string ResStr(int no) => ViewerPlugin.ResStr.Get(nameof(AlarmAggregateType), no);
    }
}
