/*
 * Turns a flat list of alarms into per-machine analysis results for a search period. Aggregate
 * groups the alarms by machine and builds daily, weekly and monthly period lists once through
 * MakeAggregatePeriodDic and CalcPeriods. It then runs AggregateData for each machine.
 * AggregateData groups a machine's alarms by number and message, counts them per day, rolls those
 * days up into weeks and months, splits counts between the early and late halves of the period,
 * and ranks the groups by each aggregate type. The shared period lists are only read, since each
 * group gets its own zeroed counters.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using Ralvero.Common.Data;
using GalleVio.AzureDb.Plugin;
using GalleVio.AzureDb.SearchConditions;

namespace Ralvero.VALVARIO.AlarmAnalyzerPlugin
{
    public class AggregateSeq
    {
        /// <summary>
        /// Length of each ranking in the top data; shorter rankings are passed to Resize with this
        /// length.
        /// </summary>
        private readonly int _topCount;

        public AggregateSeq(int topCount)
        {
            this._topCount = topCount;
        }

        public Dictionary<string, AlarmAnalyzeResult> Aggregate(AlarmSearchCondition searchCondition, List<IAlarm> alarms)
        {
            // Every selected machine id gets an entry even when it has no alarms, so the result
            // holds one item per selected id.
            var alarmByMcId = this.GroupAlarmByMcId(alarms, searchCondition.SelectedMcIdList);

            // The period map depends only on the date range, so it is built once here and shared
            // by every machine.
            var periodDic = this.MakeAggregatePeriodDic(searchCondition.FromDate, searchCondition.ToDate);

            var ret = new Dictionary<string, AlarmAnalyzeResult>();
            foreach (var (mcId, mcAlarms) in alarmByMcId)
            {
                var result = this.AggregateData(mcId, searchCondition, mcAlarms, periodDic);
                ret.Add(mcId, result);
            }

            return ret;
        }

        internal AlarmAnalyzeResult AggregateData(
            string mcId,
            AlarmSearchCondition searchCondition,
            List<IAlarm> allAlarms,
            Dictionary<AggregateInterval, List<(DateTime from, DateTime to)>> periodDic)
        {
            var from = searchCondition.FromDate;
            var to = searchCondition.ToDate;
            var summaryDatas = new Dictionary<AlarmKey, AlarmSummary>();

            {
                // Alarms with the same number and message fall into one group, since AlarmKey
                // compares by those two strings through default struct equality.
                var alarmByKey = allAlarms.ToLookup(x => new AlarmKey(x.AlarmNo, x.AlarmContent));

                foreach (var alarms in alarmByKey)
                {
                    var aggData = new AlarmAggregateData { No = alarms.Key.AlarmNo, Content = alarms.Key.AlarmMsg };

                    // Copies every period list into a new dictionary of zero counts, so counts for
                    // one group never leak into another and the shared period map stays unchanged.
                    var occurdCounts = periodDic.ToDictionary(x => x.Key, x => x.Value.ToDictionary(y => y, y => 0));
                    foreach (var alarm in alarms)
                    {
                        var day = alarm.AlarmStartDate.Date;

                        // Alarms whose start day is later than the end of the range are left out
                        // of every count.
                        if (to < day)
                        {
                            continue;
                        }

                        // A start day outside the range, such as one before from, is counted on
                        // from's day so the daily key exists; TotalTimeSpan still adds the alarm's
                        // full duration.
                        day = day.IsBetween(from, to) ? day : from.Date;

                        aggData.TotalCount++;
                        aggData.TotalTimeSpan += alarm.AlarmEndDate - alarm.AlarmStartDate;
                        occurdCounts[AggregateInterval.Daily][(day, day)]++;
                        // With from on the 1st and to on the 10th, an alarm moved to the 1st by
                        // the clamp above counts as early.
                        var (isEarly, isLate) = this.CheckDateIsEarlyOrLate(day, from, to);
                        if (isEarly)
                        {
                            ++aggData.EarlyCount;
                        }

                        if (isLate)
                        {
                            ++aggData.LateCount;
                        }
                    }

                    // Must run after every daily count is in, because the weekly and monthly
                    // values are derived from them.
                    this.AggregateWeeklyAndMonthlyCounts(occurdCounts);

                    var summary = new AlarmSummary { OccuredCounts = occurdCounts, AggregateData = aggData, RecentAlarm = this.GetRecentAlarm(alarms) };

                    summaryDatas.Add(alarms.Key, summary);
                }
            }

            var topData = new Dictionary<AlarmAggregateType, List<AlarmAggregateData>>();
            foreach (var type in AlarmAggregateTypeMixIn.GetAll())
            {
                // Descending order puts NaN rates last, since double comparison ranks NaN below
                // every number, so groups with no usable rate fall to the end.
                List<AlarmAggregateData> aggDatas = summaryDatas.Values.Select(x => x.AggregateData).OrderByDescending(x => x.GetValue(type)).Take(this._topCount).ToList();
                // Resize receives topCount and a blank AlarmAggregateData as the filler value.
                aggDatas.Resize(this._topCount, new AlarmAggregateData());
                topData.Add(type, aggDatas);
            }

            return new AlarmAnalyzeResult(mcId, summaryDatas, topData);
        }

        private void AggregateWeeklyAndMonthlyCounts(Dictionary<AggregateInterval, Dictionary<(DateTime from, DateTime to), int>> occuredCounts)
        {
            var weeklyDic = occuredCounts[AggregateInterval.Weekly];
            var monthlyDic = occuredCounts[AggregateInterval.Monthly];
            // Each daily count is added to every weekly and monthly range whose bounds contain
            // that day according to IsBetween.
            foreach (var ((dailyFrom, _), occurVal) in occuredCounts[AggregateInterval.Daily])
            {
                // The keys are copied with ToList before the loop writes through the indexer into
                // the same dictionary.
                foreach (var weeklyRange in weeklyDic.Keys.ToList())
                {
                    if (dailyFrom.IsBetween(weeklyRange.from, weeklyRange.to))
                    {
                        weeklyDic[weeklyRange] += occurVal;
                    }
                }

                foreach (var monthlyRange in monthlyDic.Keys.ToList())
                {
                    if (dailyFrom.IsBetween(monthlyRange.from, monthlyRange.to))
                    {
                        monthlyDic[monthlyRange] += occurVal;
                    }
                }
            }
        }

        /// <summary>
        /// Each period runs from f to its natural end capped by ToUnder(to), and the next one
        /// starts the following day; weekly from the 1st to the 16th gives (1st, 7th), (8th, 14th),
        /// then the 15th to the 21st capped by ToUnder.
        /// </summary>
        private List<(DateTime from, DateTime to)> CalcPeriods(DateTime from, DateTime to, AggregateInterval type)
        {
            DateTime NextEndDate(DateTime startDate)
            {
                switch (type)
                {
                    case AggregateInterval.Daily: //日
                        return startDate;
                    case AggregateInterval.Weekly: //週間
                        return startDate.AddDays(6);
                    case AggregateInterval.Monthly: //月間
                        return startDate.ToLastDayOfMonth();
                    default:
                        throw new ArgumentOutOfRangeException();
                }
            }

            var ret = new List<(DateTime from, DateTime to)>();

            var f = from.Date;
            DateTime t;
            // The do-while yields at least one period even when from and to fall on the same day.
            do
            {
                t = NextEndDate(f).ToUnder(to);
                ret.Add((f, t));
                f = t.AddDays(1);
            } while (t < to);

            return ret;
        }

        /// <summary>
        ///     元期間を後期と前期に分割して、指定日付が後期・前期に含まれるかどうかを判別する
        /// </summary>
        public (bool isEarly, bool isLate) CheckDateIsEarlyOrLate(DateTime date, DateTime from, DateTime to)
        {
            var f = from.Date;
            var t = to.Date;
            // From the 1st to the 10th gives half 5, mid the 6th and earlyEnd the 5th, so early
            // checks 1st–5th and late 6th–10th; for the 1st to the 9th, 9/2 is 4 by integer
            // division, so the late half gets the extra day.
            var half = ((t - f).Days + 1) / 2;
            var mid = f.AddDays(half);
            var earlyEnd = mid.AddDays(-1);

            return new ValueTuple<bool, bool>(date.IsBetween(f, earlyEnd), date.IsBetween(mid, t));
        }

        private IAlarm GetRecentAlarm(IEnumerable<IAlarm> alarms)
        {
            // The latest start wins, ties go to the latest end, and full ties go to the first in
            // sequence order; groups from ToLookup always hold an alarm, so Max has values.
            var recentStartDate = alarms.Max(x => x.AlarmStartDate);
            var whereRecentStart = alarms.Where(x => x.AlarmStartDate == recentStartDate);
            var recentEndDate = whereRecentStart.Max(x => x.AlarmEndDate);
            return whereRecentStart.First(x => x.AlarmEndDate == recentEndDate);
        }

        private Dictionary<string, List<IAlarm>> GroupAlarmByMcId(List<IAlarm> allAlarms, List<string> mcIds)
        {
            var ret = mcIds.ToDictionary(x => x, x => new List<IAlarm>());

            var alarmByMcId = allAlarms.ToLookup(x => x.McId);

            // Each alarm's McId must be a key from mcIds, because ret[alarm.Key] has no fallback.
            foreach (var alarm in alarmByMcId)
            {
                ret[alarm.Key].AddRange(alarm);
            }

            return ret;
        }

        /// <summary>
        ///     期間マップを作成する。先に全部計算しておくことで後続処理で集計計算だけ行うようにしてパフォーマンスを上げる
        /// </summary>
        private Dictionary<AggregateInterval, List<(DateTime from, DateTime to)>> MakeAggregatePeriodDic(DateTime from, DateTime to)
        {
            var ret = new Dictionary<AggregateInterval, List<(DateTime from, DateTime to)>>();

            // One period list per value returned by GetAll; CalcPeriods throws for any interval
            // other than Daily, Weekly and Monthly.
            foreach (var itrtype in AggregateIntervalMixIn.GetAll())
            {
                var periods = this.CalcPeriods(from, to, itrtype);
                ret.Add(itrtype, periods);
            }

            return ret;
        }
    }
}
