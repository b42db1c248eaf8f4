/*
 * Holds the state behind the process-model edit form: the machine, its process model, pause lists
 * per execution order and the selected execution order. The selection drives the rest. It picks
 * the matching pause-data model entry for a one-line summary, and the pause list that feeds the
 * histogram. The histogram sizes its bins with Sturges' rule on whole-number bounds and returns
 * bin labels and counts as parallel lists.
 */
using Ralvero.Common.Data;
using Ralvero.VALVARIO.KMLib;
using Ralvero.VALVARIO.KMLib.OperationForecasts;
using GalleVio.AzureDb.Plugin;
using GalleVio.SqlServerModel;
using System;
using System.Collections.Generic;
using System.Linq;

namespace Ralvero.VALVARIO.OperationForecastPlugin.McProcessModelEdit
{
    public class ModelEditFormVM
    {
        #region Property

        // ReSharper disable once MemberCanBePrivate.Global
        public McProcessModelInfo SelectedModelInfo => ProcessModel
            .Where(x => x.IsPauseData)
            .FirstOrDefault(x => x.ExecOrder == SelectedExecOrder);

        public MachineInfo MachineInfo { get; set; } = new MachineInfo();

        public McProcessModel ProcessModel { get; set; } = new McProcessModel();

        public int SelectedExecOrder { get; set; } = -1;

        /// <summary>
        /// Keyed by execution order; each value is the pause list shown when that order is
        /// selected.
        /// </summary>
        public Dictionary<int, List<IProcessPause>> ProcessPauseDic { get; set; } =
            new Dictionary<int, List<IProcessPause>>();

        public OperationManualInfo OperationManualInfo { get; set; } = new OperationManualInfo();

        /// <summary>
        /// Falls back to a new empty list, so callers can count and enumerate without null checks.
        /// </summary>
        public List<IProcessPause> CurrentProcessPauseList
            => ProcessPauseDic.ValueOrDefault(SelectedExecOrder) ?? new List<IProcessPause>();

        public bool CanUseOperationManual => MachineInfo.IsMyCompany;

        #endregion

        #region Property for UI


        /// <summary>
        /// 選択されているExecOrderのModelInfoのサマリを表示する
        /// </summary>
        public string SelectedModelInfoSummaryText
        {
            get
            {
                // Each access re-runs the query, so the result is read once and reused below.
                if (SelectedModelInfo == null)
                    return "";
                var model = SelectedModelInfo;

                return
                     new[]
                    {
                        ResStr(1).FormatStr(model.MainPrgNo),
                        ResStr(2).FormatStr(model.BlockNo),
                        ResStr(3).FormatStr(
                            PauseFactorForOpeForecast.GetStr(model.PauseFactor))
                    }
                             .JoinStr("  |  ");
            }
        }

        /// <summary>
        /// 現バージョンのため、時間範囲の数値間隔は整数で正規化する
        /// </summary>
        public (List<string> rangeStrList, List<int> countList) CreatePauseHistogramData()
        {
            var curPauseList = CurrentProcessPauseList;

            // Returning early also keeps Log from getting 0 and Min/Max from running on an empty
            // sequence.
            if (curPauseList.Count == 0)
            {
                return (new List<string>(), new List<int>());
            }

            // スタージェスの公式で階級数算出
            var rangeNum = (Math.Log(curPauseList.Count, 2) + 1).Ceiling().ToInt();

            var timeMin = curPauseList.Min(x => x.PauseTime).Floor();
            var timeMax = curPauseList.Max(x => x.PauseTime).Ceiling();

            // Example: 8 pauses from 3.2 to 18.6 give 4 bins, bounds 3 and 19, and a span of 4.
            var rangeSpan = (timeMax - timeMin) / rangeNum;
            var range = rangeSpan < 1 ? 1 : rangeSpan.ToInt();

            // Pads one bin on each side and clamps the lower bound at 0, so the example runs from
            // 0 to 23.
            timeMin -= range;
            timeMin = timeMin < 0 ? 0 : timeMin;
            timeMax += range;


            var dic = new Dictionary<string, int>();

            // The example yields bins starting at 0, 4, 8, 12, 16 and 20.
            for (var rangeMin = timeMin.ToInt(); rangeMin < timeMax.ToInt(); rangeMin += range)
            {
                var rangeMax = rangeMin + range;
                // Each label names the bin's upper bound. Bins are half-open, so a pause on a
                // boundary counts only in the upper bin.
                dic[ResStr(4).FormatStr(rangeMax)] =
                    curPauseList.Count(x => rangeMin <= x.PauseTime && x.PauseTime < rangeMax);
            }

            return (dic.Keys.ToList(), dic.Values.ToList());
        }


        #endregion

        private static string ResStr(int no)
        {
            return ViewerPlugin.ResStr.Get(nameof(ModelEditFormVM), no);
        }
    }
}
