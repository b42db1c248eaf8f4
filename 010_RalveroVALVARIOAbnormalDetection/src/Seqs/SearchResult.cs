using System;
using System.Collections.Generic;
using System.Drawing;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Threading.Tasks;
using GalleVio.Ai;
using GalleVio.AzureDb;
using GalleVio.AzureDb.SearchConditions;
using Ralvero.Common.Data;
using Ralvero.VALVARIO.KMLib;
using Ralvero.VALVARIO.KMLib.Mc;
using Ralvero.VALVARIO.KMLib.Operation;
using Ralvero.VALVARIO.KMLib.Work;
using Ralvero.VALVARIO.ViewerPluginBase;

namespace Ralvero.VALVARIO.AbnormalDetectionAiPlugin
{
    /// <summary>
    /// One item of the learning data as the wizard draws it: a run, a CSV file or a high-speed
    /// measurement, with the values of the column shown.
    /// </summary>
    class LearningItemForViewer
    {
        public string Key { get; set; } = "";
        public string Name { get; set; } = "";
        /// <summary>When the item's data starts (a run's or a measurement's start).</summary>
        public DateTime StartDate { get; set; }
        /// <summary>The item's file (CSV) or measurement.</summary>
        public string Path { get; set; } = "";
        public ProcessEnd ProcessEnd { get; set; } = new ProcessEnd();
        public List<float> Xs { get; set; } = new List<float>();
        public List<float> Ys { get; set; } = new List<float>();
        public Color Color { get; set; } = Color.Blue;

        public float MaxX => Xs.Count == 0 ? 0 : Xs.Max();

        public string TargetStartDateStr => StartDate == default ? Name : StartDate.ToYYMMDD_HHMMSS();

        /// <summary>The values from index start to end (both included).</summary>
        public List<float> GetYs(int start, int end)
        {
            start = Math.Max(0, start);
            end = Math.Min(Ys.Count - 1, end);
            return start > end ? new List<float>() : Ys.GetRange(start, end - start + 1);
        }
    }

    /// <summary>
    /// The data the learning wizard works on: the items found for the search settings, the columns
    /// they have, and the values of one column of the items shown on a page.
    /// </summary>
    class SearchResult
    {
        public List<string> ColNames { get; } = new List<string>();

        /// <summary>The items found.</summary>
        public List<LearningItemForViewer> Items { get; } = new List<LearningItemForViewer>();

        /// <summary>The normal and abnormal items with the values of the shown column (for the division).</summary>
        public List<LearningItemForViewer> SplitItems { get; } = new List<LearningItemForViewer>();

        public CutResultTrendInfo SelectedTrendInfo { get; set; }

        public int SelectedColIndex { get; set; }

        /// <summary>The first item's run (trends and programs).</summary>
        public CutResult FirstCutResult { get; private set; } = new CutResultNull();

        /// <summary>The first CSV file.</summary>
        public Csv FirstCsv { get; private set; } = new Csv();

        /// <summary>The first normal item with the values of the wave matching column.</summary>
        public LearningItemForViewer WaveMatchingItem { get; private set; } = new LearningItemForViewer();

        /// <summary>True while values are read.</summary>
        public bool ValueRefreshing { get; private set; }

        public LearningItemForViewer GetItem(string key) => Items.FirstOrDefault(x => x.Key == key);

        /// <summary>The items of the normal (isOk) or abnormal group among the split items.</summary>
        public List<LearningItemForViewer> GetSplitItems(bool isOk, LearningConfig config)
            => SplitItems.Where(x => isOk ? config.IsOkKey(x.Key) : config.IsNgKey(x.Key)).ToList();

        /// <summary>The trends the first run has.</summary>
        public List<CutResultTrendInfo> GetValidTrendInfos()
            => FirstCutResult.TargetPathResult.TrendInfos(FirstCutResult);

        /// <summary>Finds the items of the search settings (runs, CSV files or measurements) and reads the first.</summary>
        public void Search(LearningSeq seq)
        {
            var search = seq.SearchConfig;
            Items.Clear();
            SplitItems.Clear();
            if (search.SrcDataType.IsProcess())
            {
                var cond = new ProcessStartSearchCondition
                {
                    FromDate = search.DateMin,
                    ToDate = search.DateMax,
                    McIdFilterEnabled = true,
                    SelectedMcIdList = new List<string> { search.McId },
                    Acending = true,
                };
                foreach (var start in Program.Viewer.Service.SearchDwhProcessStart(cond, int.MaxValue, 0).ResultList)
                {
                    Items.Add(new LearningItemForViewer
                    {
                        Key = start.StartDate.ToString("yyyyMMddHHmmss", CultureInfo.InvariantCulture),
                        Name = start.StartDate.ToYYMMDD_HHMMSS(),
                        StartDate = start.StartDate,
                        ProcessEnd = new ProcessEnd { McId = start.McId, StartDate = start.StartDate },
                    });
                }
            }
            else if (search.SrcDataType.IsCsv())
            {
                foreach (var file in search.CsvDir?.GetFiles("*.csv").OrderBy(x => x.Name) ?? Enumerable.Empty<FileInfo>())
                {
                    Items.Add(new LearningItemForViewer { Key = file.Name, Name = file.Name, Path = file.FullName, StartDate = file.LastWriteTime });
                }
            }
            else
            {
                foreach (var meas in OperationHighSamplingMeasInfo.Read(search.McId, search.DateMin.Date, search.DateMax.Date.AddDays(1))
                    .Where(x => x.CondId == seq.Config.HighSamplingSettingId))
                {
                    Items.Add(new LearningItemForViewer
                    {
                        Key = meas.MeasDateTime.ToString("yyyyMMddHHmmssfff", CultureInfo.InvariantCulture),
                        Name = meas.MeasDateTime.ToYYMMDD_HHMMSSFFF(),
                        StartDate = meas.MeasDateTime,
                        ProcessEnd = new ProcessEnd { McId = meas.McId, StartDate = meas.CutBeginDate },
                    });
                }
            }
            RefreshFirstCutResult(seq);
        }

        /// <summary>Reads the first item's run (or CSV file) and the names of its columns.</summary>
        public void RefreshFirstCutResult(LearningSeq seq)
        {
            var first = Items.FirstOrDefault();
            ColNames.Clear();
            if (first == null) return;
            if (seq.SearchConfig.SrcDataType.IsCsv())
            {
                FirstCsv = ReadCsv(first.Path);
                ColNames.AddRange(FirstCsv.ValueOrDefault(0) ?? new List<string>());
                return;
            }
            FirstCutResult = ReadCutResult(seq, first);
            ColNames.AddRange(seq.SearchConfig.SrcDataType.IsProcess()
                ? seq.Config.TrendInfos.Select(x => x.NameWithUnit)
                : FirstCutResult.TargetPathResult.HighSamplingResult.CutResultTrendInfos.Select(x => x.NameWithUnit));
        }

        /// <summary>Reads the values of the shown column of every item (in the background), then calls doAfter.</summary>
        public void RefreshValueAsync(LearningSeq seq, Action doAfter)
        {
            if (ValueRefreshing) return;
            ValueRefreshing = true;
            Task.Run(() =>
            {
                try
                {
                    foreach (var item in Items) ReadValues(seq, item, SelectedColumn(seq));
                }
                finally
                {
                    ValueRefreshing = false;
                }
                doAfter?.Invoke();
            });
        }

        /// <summary>Reads the values of the shown column of the normal and abnormal items.</summary>
        public Task RefreshSplitItemsAsync(LearningSeq seq)
            => Task.Run(() =>
            {
                var config = seq.Config;
                var items = Items.Where(x => config.IsOkKey(x.Key) || config.IsNgKey(x.Key)).ToList();
                foreach (var item in items) ReadValues(seq, item, SelectedColumn(seq));
                lock (SplitItems)
                {
                    SplitItems.Clear();
                    SplitItems.AddRange(items);
                }
            });

        /// <summary>Colours the split items by their index.</summary>
        public void RefreshSplitItemsColor(Func<int, Color> color)
        {
            foreach (var (item, i) in SplitItems.AndIndex()) item.Color = color(i);
        }

        /// <summary>Reads the first normal item's values of the wave matching column.</summary>
        public void RefreshWaveMatchingItem(LearningSeq seq)
        {
            var item = GetItem(seq.Config.OkItemKeys.FirstOrDefault()) ?? Items.FirstOrDefault() ?? new LearningItemForViewer();
            ReadValues(seq, item, seq.Config.WaveMatching.ColIndex);
            WaveMatchingItem = item;
        }

        /// <summary>
        /// The similarity at which every normal item still matches the trigger wave: the lowest of
        /// the items' best similarity (correlation) to it.
        /// </summary>
        public double CalcWaveMatchingThreshold(LearningSeq seq)
        {
            var wave = seq.Config.WaveMatching.TriggerWave;
            var best = new List<double>();
            foreach (var item in Items.Where(x => seq.Config.IsOkKey(x.Key)))
            {
                ReadValues(seq, item, seq.Config.WaveMatching.ColIndex);
                best.Add(BestSimilarity(item.Ys, wave));
            }
            return best.Count == 0 ? seq.Config.WaveMatching.MatchThreshold : Math.Max(0, best.Min());
        }

        /// <summary>The learning data: every normal and abnormal item with the values of all learnt columns.</summary>
        public List<LearningDataItem> GetLearningData(LearningSeq seq)
        {
            var config = seq.Config;
            var columns = config.SrcDataType.IsProcess() ? config.TrendInfos.Count : config.CsvColIndexes.Count;
            var ret = new List<LearningDataItem>();
            foreach (var item in Items.Where(x => config.IsOkKey(x.Key) || config.IsNgKey(x.Key)))
            {
                var data = new LearningDataItem { Key = item.Key, Name = item.Name, ProcessEnd = item.ProcessEnd };
                for (var c = 0; c < columns; c++)
                {
                    ReadValues(seq, item, config.SrcDataType.IsProcess() ? c : config.CsvColIndexes[c]);
                    data.Columns.Add(item.Ys.Where((_, i) => i % Math.Max(config.ThinnedCount, 1) == 0).ToList());
                    data.Xs = item.Xs.Where((_, i) => i % Math.Max(config.ThinnedCount, 1) == 0).ToList();
                }
                ret.Add(data);
            }
            return ret;
        }

        private int SelectedColumn(LearningSeq seq)
            => seq.SearchConfig.SrcDataType.IsProcess() ? Math.Max(0, seq.Config.TrendInfos.IndexOf(SelectedTrendInfo)) : SelectedColIndex;

        /// <summary>Reads the item's values of a column (a trend's index in the settings for runs, a CSV column otherwise).</summary>
        private void ReadValues(LearningSeq seq, LearningItemForViewer item, int column)
        {
            var src = seq.SearchConfig.SrcDataType;
            if (src.IsCsv())
            {
                var csv = ReadCsv(item.Path);
                var values = csv.Skip(1).Select(row => row.ValueOrDefault(column, "").ToFloat(float.NaN)).ToList();
                item.Ys = values;
                item.Xs = Enumerable.Range(1, values.Count).Select(x => (float)x).ToList();
                return;
            }
            var result = ReadCutResult(seq, item);
            var path = result.TargetPathResult;
            if (src.IsProcess())
            {
                var info = seq.Config.TrendInfos.ValueOrDefault(column);
                var spans = seq.Config.PrgSpansUse ? LearningConfigMixIn.GetPrgSpans(seq.Config) : null;
                var values = info == null ? new List<float>() : path.GetTrend(info);
                if (spans != null && spans.Count > 0)
                {
                    var keep = path.SampleSpans.Select(s => spans.Any(x => x.PrgName == s.PrgName && x.BlockNo == s.BlockNo)).ToList();
                    values = values.Where((_, i) => keep.ValueOrDefault(i)).ToList();
                }
                item.Ys = values;
                item.Xs = Enumerable.Range(0, values.Count).Select(i => (float)(i * path.TrendInterval / 1000)).ToList();
            }
            else
            {
                var data = path.HighSamplingResult;
                item.Ys = data.Trends.ValueOrDefault(column) ?? new List<float>();
                item.Xs = Enumerable.Range(0, item.Ys.Count).Select(i => (float)(i * data.Info.TrendInterval / 1000)).ToList();
            }
        }

        private readonly Dictionary<string, CutResult> cutResults = new Dictionary<string, CutResult>();

        /// <summary>The item's run (read once), with its high-speed measurement for such data.</summary>
        private CutResult ReadCutResult(LearningSeq seq, LearningItemForViewer item)
        {
            lock (cutResults)
            {
                if (cutResults.TryGetValue(item.Key, out var cached)) return cached;
                var mc = seq.Mc ?? new MachineInfo { McId = seq.SearchConfig.McId };
                var result = new CutResult(mc);
                using (var reader = new CutResultFileReader(item.ProcessEnd.StartDate))
                {
                    if (seq.SearchConfig.SrcDataType.IsHighSampling())
                    {
                        result = CutResult.Create(item.ProcessEnd.StartDate, mc, new LoadResultConfig());
                        reader.ReadHighSamplingData(result, result.HighSamplingMeasInfos.MeasInfos.FirstOrDefault(x => x.MeasStartDate == item.StartDate));
                    }
                    else
                    {
                        reader.ReadAll(result, mc.McId, true);
                    }
                }
                cutResults[item.Key] = result;
                return result;
            }
        }

        private static Csv ReadCsv(string path)
        {
            var csv = new Csv();
            if (File.Exists(path)) csv.Read(path);
            return csv;
        }

        /// <summary>The highest correlation of the wave with any part of the values (-1…1).</summary>
        internal static double BestSimilarity(List<float> values, List<float> wave)
        {
            if (wave.Count < 2 || values.Count < wave.Count) return 0;
            var best = -1d;
            for (var i = 0; i + wave.Count <= values.Count; i++)
            {
                best = Math.Max(best, Correlation(values.GetRange(i, wave.Count), wave));
            }
            return best;
        }

        private static double Correlation(List<float> a, List<float> b)
        {
            double ma = a.Average(), mb = b.Average(), sab = 0, saa = 0, sbb = 0;
            for (var i = 0; i < a.Count; i++)
            {
                sab += (a[i] - ma) * (b[i] - mb);
                saa += (a[i] - ma) * (a[i] - ma);
                sbb += (b[i] - mb) * (b[i] - mb);
            }
            return saa == 0 || sbb == 0 ? 0 : sab / Math.Sqrt(saa * sbb);
        }
    }

    /// <summary>Checks and helpers of the learning settings that need the wizard's data.</summary>
    static class LearningConfigMixIn
    {
        /// <summary>Throws when no trend is chosen.</summary>
        public static void ValidateTrendInfos(LearningConfig config)
        {
            if (config.TrendInfos.Any().Not()) Program.ThrowException(ResStr(1));
        }

        /// <summary>Throws when no CSV column is chosen.</summary>
        public static void ValidateColIndexes(LearningConfig config)
        {
            if (config.CsvColIndexes.Any().Not()) Program.ThrowException(ResStr(1));
        }

        /// <summary>Keeps only the chosen trends the data has.</summary>
        public static void RefreshTrendInfos(LearningConfig config, SearchResult result)
        {
            var valid = result.GetValidTrendInfos();
            config.TrendInfos.RemoveAll(x => valid.Any(v => v.TrendType == x.TrendType && v.NameWithUnit == x.NameWithUnit).Not());
        }

        /// <summary>Throws when spans are used but none is chosen.</summary>
        public static void ValidatePrgSpans(LearningConfig config)
        {
            if (config.PrgSpansUse && config.PrgSpans.Any().Not()) Program.ThrowException(ResStr(2));
        }

        public static List<PrgSpan> GetPrgSpans(LearningConfig config) => config.PrgSpans.ToList();

        /// <summary>Takes the chosen blocks' spans of the run's path.</summary>
        public static void SetPrgSpans(LearningConfig config, List<PrgSpan> spans, ICutResult result, PathResult path)
        {
            config.PrgSpans = spans.Select(x => x.CloneAndCast()).ToList();
        }

        /// <summary>The X ranges (seconds from the run's start, as the graph's dates) of the chosen spans in the run.</summary>
        public static List<(double, double)> GetPrgTimeSpanRanges(LearningConfig config, ICutResult result, SearchResult searchResult)
        {
            if (config.PrgSpansUse.Not() || result == null) return new List<(double, double)>();
            var begin = result.BeginDate;
            return result.TargetPathResult.PrgSpans
                .Where(s => config.PrgSpans.Any(x => x.PrgName == s.PrgName && x.BlockNo == s.BlockNo))
                .Select(s => ((s.BeginDate - begin).TotalSeconds.Sec().ToDblForTChart(), (s.EndDate - begin).TotalSeconds.Sec().ToDblForTChart()))
                .ToList();
        }

        /// <summary>Throws when wave matching is on without a trigger wave.</summary>
        public static void ValidateWaveMatching(LearningConfig config)
        {
            if (config.WaveMatching.Enabled && config.WaveMatching.TriggerWave.Count < 2) Program.ThrowException(ResStr(3));
        }

        /// <summary>The division can be 1 up to the length of the shortest item shown.</summary>
        public static Range<int> GetDivisionRange(this LearningConfig config, SearchResult result)
        {
            var shortest = result.SplitItems.Select(x => x.Ys.Count).Where(x => x > 0).DefaultIfEmpty(10000).Min();
            return Ralvero.Common.Data.Range.New(1, Math.Max(1, shortest));
        }

        /// <summary>The machine of the search settings.</summary>
        public static MachineInfo GetMc(this SearchConfig config, LearningSeq seq)
            => seq?.Mc ?? Program.Viewer.GetMachineInfo(config.McId) ?? new MachineInfo { McId = config.McId };

        static string ResStr(int no) => ViewerPlugin.ResStr.Get(nameof(LearningConfigMixIn), no);
    }

    /// <summary>Checks and helpers of the automatic learning settings.</summary>
    static class AutoLearningConfigMixIn
    {
        /// <summary>
        /// Drops the tools the machine does not have; throws when it has tools and none is chosen (a machine
        /// without a tool list learns all its data).
        /// </summary>
        public static void ValidateToolNos(AutoLearningConfig config)
        {
            config.ToolNos = config.ToolNos.Distinct().Where(config.ToolNames.ContainsKey).ToList();
            if (config.ToolNames.Any() && config.ToolNos.Any().Not()) Program.ThrowException(ResStr(1));
        }

        /// <summary>The machine of the settings.</summary>
        public static MachineInfo GetMc(this AutoLearningConfig config, AutoLearningSeq seq)
            => seq?.Mc ?? Program.Viewer.GetMachineInfo(config.McId) ?? new MachineInfo { McId = config.McId };

        static string ResStr(int no) => ViewerPlugin.ResStr.Get(nameof(AutoLearningConfigMixIn), no);
    }
}
