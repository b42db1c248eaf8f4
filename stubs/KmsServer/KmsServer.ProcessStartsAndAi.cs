// Stand-in KMS server (see KmsServer.cs): the operations that the high-speed sampling, abnormal-detection AI and mail
// notification plug-ins call beyond KmsServer.cs, doing their work on this server's own store.
using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Linq;
using System.ServiceModel;
using GalleVio;
using GalleVio.Ai;
using GalleVio.AzureDb;
using GalleVio.AzureDb.SearchConditions;
using GalleVio.ServiceArgses;
using Ralvero.VALVARIO.KMLib.Enums;
using Ralvero.VALVARIO.KMLib.Work;

namespace KmsServer
{
    public partial interface IKmsMainService
    {
        [OperationContract] List<CutResultTrendInfo> GetCutResultTrendInfos(string loginKey, GetCutResultTrendInfosArgs args);
        [OperationContract] AutoLearningConfig GetAiAutoLearningConfig(string loginKey, string mcId);
        [OperationContract] void SetAiAutoLearningConfig(string loginKey, AutoLearningConfig config);
        [OperationContract] AutoLearningInfo GetAiAutoLearningInfo(string loginKey, string mcId);
        [OperationContract] void SetAiMultiAutoLearningConfig(string loginKey, MultiAutoLearningConfig config, List<string> reLearningMcIds);
        [OperationContract] RemoteTaskId StartAiLearning(string loginKey, StartAiLearningArgs args);
        [OperationContract] RemoteTaskState<LearningResultKey> GetTaskStateForStartAiLearning(string loginKey, RemoteTaskId id);
        [OperationContract] List<LearningResultInfo> GetAiLearningResultInfos(string loginKey);
        [OperationContract] LearningResult GetAiLearningResult(string loginKey, LearningResultKey key);
        [OperationContract] LearningModelInfo GetAiLearningModelInfo(string loginKey, LearningResultKey key);
        [OperationContract] void UpdateAiAbnormalThreshold(string loginKey, LearningResultKey key, double abnormalThreshold);
        [OperationContract] void UpdateAiLearningResult(string loginKey, LearningResult result);
    }

    public partial class KmsService
    {
        #region Process starts
        /// <summary>
        /// The runs that began in the period (days from FromDate to ToDate, both included) on the machines: each run is a
        /// folder {mcId}\CutResult\{yyyyMMddHHmmss} of the server's files (where the loggers put a run's cut result), with the
        /// part, process and program of the run.
        /// </summary>
        public SearchResult<ProcessStart> SearchDwhProcessStart(string loginKey, ProcessStartSearchCondition condition, int limit, int offset)
            => Locked(loginKey, () =>
            {
                var mcIds = condition.McIdFilterEnabled ? condition.SelectedMcIdList : _machines.Select(x => x.McId).ToList();
                var from = condition.FromDate.Date;
                var to = condition.ToDate.Date.AddDays(1);
                var starts = new List<ProcessStart>();
                foreach (var mcId in mcIds.Distinct())
                {
                    var dir = new DirectoryInfo(ServerPath(mcId + "\\CutResult"));
                    if (!dir.Exists) continue;
                    foreach (var run in dir.GetDirectories())
                    {
                        if (DateTime.TryParseExact(run.Name, "yyyyMMddHHmmss", CultureInfo.InvariantCulture, DateTimeStyles.None, out var start)
                            && start >= from && start < to)
                        {
                            var process = RunProcess(mcId, start, run);
                            if (condition.ProcessInfoEnabled && !IsProcessOf(process, condition.ProcessInfo)) continue;
                            starts.Add(new ProcessStart() { McId = mcId, StartDate = start, WorkPartsNo = process.PartsNum, ProcessName = process.ProcessName, MainPrgNo = process.PrgName });
                        }
                    }
                }
                var sorted = condition.Acending ? starts.OrderBy(x => x.StartDate) : starts.OrderByDescending(x => x.StartDate);
                return new SearchResult<ProcessStart>()
                {
                    ResultList = sorted.Skip(Math.Max(offset, 0)).Take(Math.Max(limit, 0)).ToList(),
                    Count = starts.Count,
                };
            });

        /// <summary>
        /// A run's process: its process end's (the same start second), else the machine's state when it is the running run,
        /// else only the main program of its trend (its first sample's).
        /// </summary>
        PipeProcessInfo RunProcess(string mcId, DateTime start, DirectoryInfo run)
        {
            var end = _processEnds.FirstOrDefault(x => x.McId == mcId && Math.Abs((x.StartDate - start).TotalSeconds) < 1);
            if (end != null) return new PipeProcessInfo() { PartsNum = end.WorkPartsNo, ProcessName = end.ProcessName, PrgName = end.MainPrgNo };
            if (_mcStates.TryGetValue(mcId, out var state) && Math.Abs((state.StartDate - start).TotalSeconds) < 1)
            {
                return new PipeProcessInfo() { PartsNum = state.PartsNum, ProcessName = state.ProcessName, PrgName = state.MainProgramNo };
            }
            var trend = Path.Combine(run.FullName, "trend.csv");
            var lines = File.Exists(trend) ? File.ReadLines(trend).Take(2).Select(x => x.Split(',')).ToList() : new List<string[]>();
            var column = lines.Count == 2 ? Array.IndexOf(lines[0], "PrgName") : -1;
            return new PipeProcessInfo() { PrgName = column >= 0 && column < lines[1].Length ? lines[1][column] : "" };
        }

        /// <summary>The run is of the process: each of part, process name and program that the run tells is the same.</summary>
        static bool IsProcessOf(PipeProcessInfo run, PipeProcessInfo process)
            => new[] { (run.PartsNum, process.PartsNum), (run.ProcessName, process.ProcessName), (run.PrgName, process.PrgName) }
                .All(x => string.IsNullOrEmpty(x.Item1) || x.Item1 == x.Item2);
        #endregion

        #region Abnormal-detection AI
        // The stand-in has no AI engine: it learns with a plain statistic. The normal items kept for learning give each
        // column's mean and deviation at each sample; an item's abnormality at a sample is its largest distance from the
        // mean in deviations (over the columns), averaged over windows of the division; the item's value is the largest.
        readonly List<LearningResult> _aiResults = new List<LearningResult>();
        readonly Dictionary<string, LearningModelInfo> _aiModels = new Dictionary<string, LearningModelInfo>();
        readonly Dictionary<string, RemoteTaskState<LearningResultKey>> _aiTasks = new Dictionary<string, RemoteTaskState<LearningResultKey>>();
        readonly Dictionary<string, AutoLearningConfig> _aiAutoConfigs = new Dictionary<string, AutoLearningConfig>();
        readonly Dictionary<string, AutoLearningInfo> _aiAutoInfos = new Dictionary<string, AutoLearningInfo>();
        readonly List<MultiAutoLearningConfig> _aiMultiConfigs = new List<MultiAutoLearningConfig>();

        /// <summary>The trends of the machine's newest run (the columns of its trend.csv).</summary>
        public List<CutResultTrendInfo> GetCutResultTrendInfos(string loginKey, GetCutResultTrendInfosArgs args)
            => Locked(loginKey, () =>
            {
                var run = RunDirs(args.McId, DateTime.MinValue, DateTime.MaxValue).Select(x => x.Dir).LastOrDefault();
                return run == null ? new List<CutResultTrendInfo>() : ReadTrendCsv(run).Types
                    .Select(t => new CutResultTrendInfo(t) { NameWithUnit = t.ToString() }).ToList();
            });

        public AutoLearningConfig GetAiAutoLearningConfig(string loginKey, string mcId)
            => Locked(loginKey, () => _aiAutoConfigs.TryGetValue(mcId ?? "", out var c) ? Copy(c) : null);

        /// <summary>Keeps the machine's setting; while it is enabled the machine's runs of the period are learnt (now).</summary>
        public void SetAiAutoLearningConfig(string loginKey, AutoLearningConfig config)
            => Locked(loginKey, () =>
            {
                _aiAutoConfigs[config.McId] = Copy(config);
                if (!config.Enabled) return;
                var mc = _machines.FirstOrDefault(x => x.McId == config.McId);
                var items = RunDirs(config.McId, config.DateMin.Date, config.DateMax.Date.AddDays(1))
                    .Select(r => ReadRunItem(config.McId, r.Start, r.Dir, config.TrendInfos.Where(x => x.TrendType.HasValue).Select(x => x.TrendType.Value).ToList()))
                    .Where(x => x.Columns.Count > 0).ToList();
                var learning = new LearningConfig
                {
                    DisplayName = "Auto " + (mc?.Name ?? config.McId),
                    SrcDataType = SrcDataType.KomMics,
                    TrendInfos = config.TrendInfos.ToList(),
                    OkItemKeys = items.Select(x => x.Key).ToList(),
                };
                learning.CopyCommon(config);
                var result = LearnAndKeep(loginKey, learning, new ModelMcInfo(mc), items, learning.TrendInfos.Select(x => x.NameWithUnit).ToList(), null, "", "");
                result.Info.IsAutoCreated = true;
                _aiAutoInfos[config.McId] = new AutoLearningInfo { McId = config.McId, LastLearningDate = DateTime.Now, LastResultKey = Copy(result.Info.Key) };
            });

        public AutoLearningInfo GetAiAutoLearningInfo(string loginKey, string mcId)
            => Locked(loginKey, () => _aiAutoInfos.TryGetValue(mcId ?? "", out var i) ? Copy(i) : new AutoLearningInfo { McId = mcId ?? "" });

        public void SetAiMultiAutoLearningConfig(string loginKey, MultiAutoLearningConfig config, List<string> reLearningMcIds)
            => Locked(loginKey, () =>
            {
                _aiMultiConfigs.RemoveAll(x => x.Id == config.Id);
                _aiMultiConfigs.Add(Copy(config));
            });

        /// <summary>Learns the items sent (or, for inference only, judges them with the model of the result named) and keeps the result.</summary>
        public RemoteTaskId StartAiLearning(string loginKey, StartAiLearningArgs args)
            => Locked(loginKey, () =>
            {
                var model = args.ModelKey == null ? null : _aiModels.TryGetValue(args.ModelKey.Id ?? "", out var m) ? m : null;
                var result = LearnAndKeep(loginKey, args.Config, args.Mc, args.Items, args.ColNames, model, args.ToolText, args.SearchConfigText);
                var id = new RemoteTaskId { Id = Guid.NewGuid().ToString() };
                _aiTasks[id.Id] = new RemoteTaskState<LearningResultKey> { IsCompleted = true, Result = Copy(result.Info.Key) };
                return id;
            });

        public RemoteTaskState<LearningResultKey> GetTaskStateForStartAiLearning(string loginKey, RemoteTaskId id)
            => Locked(loginKey, () => _aiTasks.TryGetValue(id?.Id ?? "", out var s)
                ? Copy(s) : new RemoteTaskState<LearningResultKey> { IsCompleted = true, ErrorMessage = "Unknown task." });

        public List<LearningResultInfo> GetAiLearningResultInfos(string loginKey)
            => Locked(loginKey, () => _aiResults.Select(x => Copy(x.Info)).ToList());

        public LearningResult GetAiLearningResult(string loginKey, LearningResultKey key)
            => Locked(loginKey, () => { var r = FindAiResult(key); return r == null ? null : Copy(r); });

        public LearningModelInfo GetAiLearningModelInfo(string loginKey, LearningResultKey key)
            => Locked(loginKey, () => _aiModels.TryGetValue(key?.Id ?? "", out var m) ? Copy(m) : null);

        public void UpdateAiAbnormalThreshold(string loginKey, LearningResultKey key, double abnormalThreshold)
            => Locked(loginKey, () =>
            {
                var r = FindAiResult(key);
                if (r == null) throw Fault(GalleVio.WebServiceErrors.WebServiceErrorType.None, "The learning result is not found.");
                r.AbnormalThreshold = abnormalThreshold;
                r.Refresh();
            });

        /// <summary>Takes the threshold and the judgement switch of the result sent (the rest stays as learnt).</summary>
        public void UpdateAiLearningResult(string loginKey, LearningResult result)
            => Locked(loginKey, () =>
            {
                var r = FindAiResult(result?.Info?.Key);
                if (r == null) throw Fault(GalleVio.WebServiceErrors.WebServiceErrorType.None, "The learning result is not found.");
                r.AbnormalThreshold = result.AbnormalThreshold;
                r.InferenceEnabled = result.InferenceEnabled;
                r.Refresh();
            });

        LearningResult FindAiResult(LearningResultKey key) => key == null ? null : _aiResults.FirstOrDefault(x => x.Info.Key.Id == key.Id);

        /// <summary>Learns (or judges) and keeps the result under the next number of its name.</summary>
        LearningResult LearnAndKeep(string loginKey, LearningConfig config, ModelMcInfo mc, List<LearningDataItem> items, List<string> colNames,
            LearningModelInfo model, string toolText, string searchConfigText)
        {
            var name = string.IsNullOrEmpty(config.DisplayName) ? "AI" : config.DisplayName;
            var key = new LearningResultKey(name, _aiResults.Where(x => x.Info.Key.Name == name).Select(x => x.Info.Key.No).DefaultIfEmpty(0).Max() + 1, Guid.NewGuid().ToString());
            var start = DateTime.Now;
            var result = new LearningResult
            {
                Info = new LearningResultInfo
                {
                    Key = key,
                    CreateDate = start,
                    User = new LearningUserInfo { PersonalName = User(loginKey), UserCompanyName = _settings.Company },
                    Mc = mc ?? new ModelMcInfo(),
                    ToolText = toolText ?? "",
                    SearchConfigText = searchConfigText ?? "",
                },
                Config = Copy(config),
                ColNames = colNames ?? new List<string>(),
            };
            result.Config.CalculationName = "Statistics";
            var ok = new HashSet<string>(config.OkItemKeys);
            if (items == null || items.Count == 0 || (model == null && items.All(x => !ok.Contains(x.Key))))
            {
                result.Info.State = LearningState.Failed;
                result.Info.ErrorMessage = "There is no normal data to learn from.";
            }
            else
            {
                model = model ?? AiStatistics.Learn(items, ok, config);
                model.Key = key;
                result.Items = AiStatistics.Judge(items, model, ok, config);
                result.CalcAbnormalThresholdBy3Sigma();
                result.Refresh();
                result.Info.State = LearningState.Completed;
                _aiModels[key.Id] = Copy(model);
            }
            result.Info.CalcTime = DateTime.Now - start;
            _aiResults.Add(result);
            return result;
        }

        /// <summary>The machine's run folders ({mcId}\CutResult\{yyyyMMddHHmmss}) begun in the period, oldest first.</summary>
        IEnumerable<(DateTime Start, DirectoryInfo Dir)> RunDirs(string mcId, DateTime from, DateTime to)
        {
            var dir = new DirectoryInfo(ServerPath((mcId ?? "") + "\\CutResult"));
            if (!dir.Exists) return Enumerable.Empty<(DateTime, DirectoryInfo)>();
            return dir.GetDirectories()
                .Select(d => (Ok: DateTime.TryParseExact(d.Name, "yyyyMMddHHmmss", CultureInfo.InvariantCulture, DateTimeStyles.None, out var s), Start: s, Dir: d))
                .Where(x => x.Ok && x.Start >= from && x.Start < to)
                .OrderBy(x => x.Start)
                .Select(x => (x.Start, x.Dir));
        }

        /// <summary>A run's trend.csv (header "Date,Path,PrgName,BlockNo,types…"): the types and the rows of path 0.</summary>
        static (List<CutResultTrendType> Types, List<string[]> Rows) ReadTrendCsv(DirectoryInfo run)
        {
            var file = new FileInfo(Path.Combine(run.FullName, "trend.csv"));
            if (!file.Exists) return (new List<CutResultTrendType>(), new List<string[]>());
            var lines = File.ReadAllLines(file.FullName).Where(x => x.Length > 0).ToList();
            var types = lines.Count == 0 ? new List<CutResultTrendType>() : lines[0].Split(',').Skip(4)
                .Select(x => Enum.TryParse<CutResultTrendType>(x.Trim(), out var t) ? t : (CutResultTrendType?)null).Where(x => x.HasValue).Select(x => x.Value).ToList();
            var rows = lines.Skip(1).Select(x => x.Split(',')).Where(x => x.Length > 1 && x[1].Trim() == "0").ToList();
            return (types, rows);
        }

        /// <summary>A run as learning data: its values of the trends (seconds from its first sample).</summary>
        static LearningDataItem ReadRunItem(string mcId, DateTime start, DirectoryInfo run, List<CutResultTrendType> types)
        {
            var (fileTypes, rows) = ReadTrendCsv(run);
            var dates = rows.Select(r => DateTime.Parse(r[0], CultureInfo.InvariantCulture)).ToList();
            var item = new LearningDataItem
            {
                Key = run.Name,
                Name = start.ToString("yyyy/MM/dd HH:mm:ss"),
                ProcessEnd = new ProcessEnd { McId = mcId, StartDate = start, EndDate = dates.Count > 0 ? dates.Last() : start },
                Xs = dates.Select(d => (float)(d - (dates.Count > 0 ? dates[0] : start)).TotalSeconds).ToList(),
            };
            foreach (var t in types)
            {
                var c = fileTypes.IndexOf(t);
                if (c < 0) continue;
                item.Columns.Add(rows.Select(r => float.TryParse(r.ElementAtOrDefault(4 + c), NumberStyles.Float, CultureInfo.InvariantCulture, out var v) ? v : float.NaN).ToList());
            }
            return item;
        }
        #endregion
    }

    /// <summary>The stand-in's learning: mean and deviation of the normal items, distance from them in deviations.</summary>
    static class AiStatistics
    {
        /// <summary>The model of the first normal items (LearningRatio % of them, at least one).</summary>
        public static LearningModelInfo Learn(List<LearningDataItem> items, HashSet<string> okKeys, CommonLearningConfig config)
        {
            var ok = items.Where(x => okKeys.Contains(x.Key)).ToList();
            var learn = ok.Take(Math.Max(1, (int)Math.Ceiling(ok.Count * config.LearningRatio / 100.0))).ToList();
            var colCount = learn.Max(x => x.Columns.Count);
            var model = new LearningModelInfo();
            for (var c = 0; c < colCount; c++)
            {
                var cols = learn.Where(x => x.Columns.Count > c).Select(x => x.Columns[c]).ToList();
                var length = cols.Min(x => x.Count);
                var all = cols.SelectMany(x => x).Where(v => !float.IsNaN(v)).ToList();
                var param = config.NormalizationManualMode ? config.NormalizationParams.ElementAtOrDefault(c) : null;
                var range = param != null ? param.Max - param.Min : all.Count == 0 ? 1 : all.Max() - all.Min();
                model.Ranges.Add(range > 0 ? range : 1);
                var means = new List<double>();
                var sigmas = new List<double>();
                for (var p = 0; p < length; p++)
                {
                    var values = cols.Select(x => (double)x[p]).Where(v => !double.IsNaN(v)).ToList();
                    var mean = values.Count == 0 ? 0 : values.Average();
                    means.Add(mean);
                    sigmas.Add(values.Count == 0 ? 0 : Math.Sqrt(values.Sum(v => (v - mean) * (v - mean)) / values.Count));
                }
                model.Means.Add(means);
                model.Sigmas.Add(sigmas);
            }
            return model;
        }

        /// <summary>Each item's abnormality (over windows of the division) and its largest value.</summary>
        public static List<LearningItem> Judge(List<LearningDataItem> items, LearningModelInfo model, HashSet<string> okKeys, CommonLearningConfig config)
        {
            var ok = items.Where(x => okKeys.Contains(x.Key)).ToList();
            var learnKeys = new HashSet<string>(ok.Take(Math.Max(1, (int)Math.Ceiling(ok.Count * config.LearningRatio / 100.0))).Select(x => x.Key));
            var window = config.DivisionAuto ? 1 : Math.Max(1, config.Division);
            var ret = new List<LearningItem>();
            foreach (var item in items)
            {
                var length = Enumerable.Range(0, model.Means.Count).Select(c => Math.Min(model.Means[c].Count, item.Columns.ElementAtOrDefault(c)?.Count ?? 0)).DefaultIfEmpty(0).Min();
                var z = new List<double>();
                for (var p = 0; p < length; p++)
                {
                    var d = 0.0;
                    for (var c = 0; c < model.Means.Count; c++)
                    {
                        var v = item.Columns[c][p];
                        if (float.IsNaN(v)) continue;
                        var sigma = Math.Max(model.Sigmas[c][p], model.Ranges[c] * 0.01);
                        d = Math.Max(d, Math.Abs(v - model.Means[c][p]) / sigma);
                    }
                    z.Add(d);
                }
                var result = new LearningItem { Key = item.Key, Name = item.Name, ProcessEnd = item.ProcessEnd, IsLearning = learnKeys.Contains(item.Key) };
                for (var p = 0; p < z.Count; p += window)
                {
                    var part = z.Skip(p).Take(window).ToList();
                    result.Ys.Add((float)part.Average());
                    result.Xs.Add(item.Xs.ElementAtOrDefault(p + part.Count / 2));
                }
                result.MaxY = result.Ys.Count == 0 ? 0 : result.Ys.Max();
                ret.Add(result);
            }
            return ret;
        }
    }
}
