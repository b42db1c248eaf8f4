using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Linq;
using GalleVio;
using GalleVio.AzureDb;
using GalleVio.Enums;
using Ralvero.VALVARIO.KMLib.Enums;
using Ralvero.VALVARIO.KMLib.Mc;
using Ralvero.VALVARIO.KMLib.ToolRelated;

namespace Ralvero.VALVARIO.KMLib.Work
{
	/// <summary>The result of one machining run of a machine: its trends per path and its programs.</summary>
	public interface ICutResult
	{
		MachineInfo Mc { get; }
		GalleVio.MachineMajorType MachineMajorType { get; }
		DateTime BeginDate { get; }
		DateTime EndDate { get; }
		bool IsNull { get; }

		/// <summary>Milliseconds between two trend samples.</summary>
		double TrendInterval { get; }

		List<PathResult> PathResults { get; }
		int TargetPathNo { get; }
		PathResult TargetPathResult { get; }

		/// <summary>The programs of each path, by program name.</summary>
		List<Dictionary<string, McPrgCode>> PrgCodes { get; }

		Tools Tools { get; }
		HighSamplingMeasInfoList HighSamplingMeasInfos { get; }

		/// <summary>The load settings the result is shown with.</summary>
		LoadResult LoadResult { get; set; }

		List<DateTime> GetDates(double intervalMs);
		LengthUnitType GetLengthUnitType();

		/// <summary>Checks that the paths do not share a program (throws when they do).</summary>
		void CheckPrgNonShare();

		/// <summary>Converts the length trends for display in the unit.</summary>
		void CreateDisplayTrends(LengthUnitType unit);
	}

	public static class CutResultMixIn2
	{
		/// <summary>The name of the run's trend (as the server names it, else the type's name).</summary>
		public static string TrendName(this ICutResult result, CutResultTrendType type)
		{
			var info = result.TargetPathResult.TrendInfos(result).FirstOrDefault(x => x.TrendType == type);
			return string.IsNullOrEmpty(info?.NameWithUnit) ? type.ToString() : info.NameWithUnit;
		}
	}

	/// <summary>The high-speed sampling measurements taken during a run.</summary>
	public partial class HighSamplingMeasInfoList
	{
		public List<HighSamplingMeasInfo> MeasInfos { get; } = new List<HighSamplingMeasInfo>();
	}

	/// <summary>
	/// A machining run read from the server's cut-result files (see <see cref="CutResultFileReader"/>).
	/// </summary>
	public partial class CutResult : ICutResult
	{
		public CutResult()
		{
		}

		/// <summary>A run opened from the load-result window: it keeps the window's settings and machine.</summary>
		public CutResult(LoadResult loadResult)
		{
			LoadResult.Config.CopyFrom(loadResult.Config);
			if (loadResult.Config.TargetMc != null) Mc = loadResult.Config.TargetMc;
		}

		public MachineInfo Mc { get; set; } = new MachineInfo();
		public GalleVio.MachineMajorType MachineMajorType => Mc.MajorType;
		public DateTime BeginDate { get; set; }
		public DateTime EndDate { get; set; }
		public virtual bool IsNull => false;
		public double TrendInterval { get; set; } = 100;
		public List<PathResult> PathResults { get; } = new List<PathResult>();
		public int TargetPathNo { get; set; }
		public PathResult TargetPathResult => PathResults.Count == 0 ? new PathResult() : PathResults[Math.Min(Math.Max(TargetPathNo, 0), PathResults.Count - 1)];
		public List<Dictionary<string, McPrgCode>> PrgCodes { get; } = new List<Dictionary<string, McPrgCode>>();
		public Tools Tools { get; set; } = new Tools();
		public HighSamplingMeasInfoList HighSamplingMeasInfos { get; } = new HighSamplingMeasInfoList();

		/// <summary>The alarms raised during the run (from the run's "alarm.csv").</summary>
		public List<Powers.Analyzer.McAlarm> Alarms { get; } = new List<Powers.Analyzer.McAlarm>();

		/// <summary>The load-result settings the run was opened with.</summary>
		public LoadResult LoadResult { get; set; } = new LoadResult();

		/// <summary>The main program of the target path.</summary>
		public string MainPrgNoStr => TargetPathResult.PrgSpans.Select(x => x.PrgName).FirstOrDefault() ?? "";

		public LengthUnitType LengthUnit { get; set; }

		public List<DateTime> GetDates(double intervalMs)
		{
			var ret = new List<DateTime>();
			if (intervalMs <= 0) return ret;
			for (var d = BeginDate; d <= EndDate; d = d.AddMilliseconds(intervalMs)) ret.Add(d);
			return ret;
		}

		public LengthUnitType GetLengthUnitType() => LengthUnit;

		public void CheckPrgNonShare()
		{
			var shared = PrgCodes.SelectMany(x => x.Keys).GroupBy(x => x).Where(x => x.Count() > 1).Select(x => x.Key).ToList();
			if (shared.Count > 0) throw new InvalidOperationException("Programs used by several paths: " + string.Join(",", shared));
		}

		public void CreateDisplayTrends(LengthUnitType unit) => LengthUnit = unit;

		/// <summary>A run of a machine that starts at a time, read from the server and set up from the load-result settings.</summary>
		public static CutResult Create(DateTime cutBeginDate, MachineInfo mc, LoadResultConfig config)
		{
			var ret = new CutResult { Mc = mc, BeginDate = cutBeginDate, EndDate = cutBeginDate };
			ret.LoadResult.Config.CopyFrom(config);
			using (var reader = new CutResultFileReader(cutBeginDate))
			{
				// The run's trends and programs; its high-speed measurements also when it has no trends.
				if (reader.ReadAll(ret, mc.McId, true) == false) ret.HighSamplingMeasInfos.Read(mc.McId, cutBeginDate);
			}
			return ret;
		}
	}

	/// <summary>The run that stands for "no run" (nothing selected yet).</summary>
	public class CutResultNull : CutResult
	{
		public override bool IsNull => true;
	}

	/// <summary>Maximum, minimum and average of a trend.</summary>
	public class TrendStatics
	{
		public double Max { get; set; }
		public double Min { get; set; }
		public double Average { get; set; }
	}

	/// <summary>The trends of one path (NC channel) of a run, with the program spans.</summary>
	public partial class PathResult
	{
		public DateTime BeginDate { get; set; }
		public double TrendInterval { get; set; } = 100;
		public GCodeType GCodeType { get; set; } = GCodeType.MAIN;

		/// <summary>The sampled values by trend.</summary>
		public Dictionary<CutResultTrendType, List<float>> Trends { get; } = new Dictionary<CutResultTrendType, List<float>>();

		/// <summary>The program block of each sample.</summary>
		public List<PrgSpan> SampleSpans { get; } = new List<PrgSpan>();

		/// <summary>The program spans of the run, in time order.</summary>
		public List<PrgSpan> PrgSpans { get; } = new List<PrgSpan>();

		/// <summary>Whether the run has the trend.</summary>
		public Dictionary<CutResultTrendType, bool> TrendFileExists
			=> Enum.GetValues(typeof(CutResultTrendType)).Cast<CutResultTrendType>().ToDictionary(x => x, x => Trends.ContainsKey(x));

		public List<CutResultTrendInfo> TrendInfos(ICutResult result) => Trends.Keys.Select(x => new CutResultTrendInfo(x)).ToList();

		/// <summary>The tool in use at each sample (empty when the run's file does not tell).</summary>
		public List<int> ToolNos { get; } = new List<int>();

		/// <summary>The tool in use at each of the times (Tool.InvalidNo where unknown).</summary>
		public List<int> GetToolNos(List<DateTime> dates)
			=> dates.Select(d => (int)Math.Round((d - BeginDate).TotalMilliseconds / TrendInterval))
				.Select(i => i >= 0 && i < ToolNos.Count ? ToolNos[i] : ToolRelated.Tool.InvalidNo).ToList();

		/// <summary>
		/// A path of the same spans whose trends hold, sample by sample, the highest value the runs'
		/// path had there (only the samples of the tool, unless toolNo is Tool.InvalidNo).
		/// </summary>
		public PathResult GetMaxTrendValuePathResult(List<CutResult> results, int toolNo, int pathNo)
		{
			var ret = new PathResult { BeginDate = BeginDate, TrendInterval = TrendInterval, GCodeType = GCodeType };
			ret.PrgSpans.AddRange(PrgSpans);
			ret.SampleSpans.AddRange(SampleSpans);
			ret.ToolNos.AddRange(ToolNos);
			var paths = results.Where(r => pathNo < r.PathResults.Count).Select(r => r.PathResults[pathNo]).DefaultIfEmpty(this).ToList();
			foreach (var type in Trends.Keys)
			{
				var own = Trends[type];
				var max = new List<float>();
				for (var i = 0; i < own.Count; i++)
				{
					var values = paths.Select(p => p.GetTrend(type))
						.Where((v, k) => i < v.Count && (toolNo == ToolRelated.Tool.InvalidNo || i >= paths[k].ToolNos.Count || paths[k].ToolNos[i] == toolNo))
						.Select(v => v[i]).Where(v => float.IsNaN(v) == false).ToList();
					max.Add(values.Count > 0 ? values.Max() : float.NaN);
				}
				ret.Trends[type] = max;
			}
			return ret;
		}

		/// <summary>Whether the run has the trend of each acceleration axis the frequency analysis uses (X, Y, Z).</summary>
		public List<bool> AccFftDataExists
			=> new[] { CutResultTrendType.AccX, CutResultTrendType.AccY, CutResultTrendType.AccZ }.Select(x => Trends.ContainsKey(x)).ToList();

		public List<DateTime> GetTrendDates()
		{
			var n = Trends.Values.Select(x => x.Count).DefaultIfEmpty(0).Max();
			return Enumerable.Range(0, n).Select(i => BeginDate.AddMilliseconds(i * TrendInterval)).ToList();
		}

		private int IndexOf(DateTime date) => (int)Math.Round((date - BeginDate).TotalMilliseconds / TrendInterval);

		public PrgSpan GetPrgSpan(DateTime date)
		{
			var i = IndexOf(date);
			return i >= 0 && i < SampleSpans.Count ? SampleSpans[i] : null;
		}

		public List<float> GetTrend(CutResultTrendType type) => Trends.TryGetValue(type, out var v) ? v : new List<float>();

		public List<float> GetTrend(CutResultTrendInfo info) => info.TrendType == null ? new List<float>() : GetTrend(info.TrendType.Value);

		public float GetTrend(CutResultTrendType type, DateTime date)
		{
			var v = GetTrend(type);
			var i = IndexOf(date);
			return i >= 0 && i < v.Count ? v[i] : float.NaN;
		}

		/// <summary>The samples of the trend within the span.</summary>
		public List<float> GetTrend(CutResultTrendType type, PrgSpan span)
		{
			if (span == null) return GetTrend(type);
			var v = GetTrend(type);
			var from = Math.Max(0, IndexOf(span.BeginDate));
			var to = Math.Min(v.Count - 1, IndexOf(span.EndDate));
			return from > to ? new List<float>() : v.GetRange(from, to - from + 1);
		}

		public TrendStatics GetStatics(CutResultTrendInfo info)
		{
			var v = GetTrend(info).Where(x => float.IsNaN(x) == false).ToList();
			if (v.Count == 0) return null;
			return new TrendStatics { Max = v.Max(), Min = v.Min(), Average = v.Average() };
		}
	}

	/// <summary>
	/// Reads a run's cut-result files from the server. A run is kept in the folder
	/// "{mcId}/CutResult/{begin yyyyMMddHHmmss}/" as "trend.csv" (a header "Date,Path,PrgName,BlockNo"
	/// followed by one column per trend type, one row per sample at even intervals, its time in Date) and one
	/// "{program}.nc" file per program.
	/// </summary>
	public partial class CutResultFileReader : IDisposable
	{
		public CutResultFileReader(DateTime beginDate)
		{
			BeginDate = beginDate;
		}

		public DateTime BeginDate { get; }

		public static string GetDir(string mcId, DateTime beginDate) => mcId + "/CutResult/" + beginDate.ToString("yyyyMMddHHmmss");

		/// <summary>Reads the run of the machine into the result; false when the server has none.</summary>
		public bool ReadAll(CutResult result, string mcId, bool withPrograms)
		{
			var local = Path.Combine(App.TempDir, "CutResult");
			var dir = GetDir(mcId, BeginDate);
			var files = App.Service.SearchFileInfos(dir, false, false);
			if (files == null || files.Count == 0) return false;
			var saved = App.Service.ReadFiles(files.Select(x => x.Path).ToList(), local, false);
			var trend = saved.FirstOrDefault(x => x.Path.EndsWith("trend.csv", StringComparison.OrdinalIgnoreCase));
			if (trend == null) return false;
			result.BeginDate = BeginDate;
			result.Mc.McId = mcId;
			Parse(result, File.ReadAllLines(Path.Combine(local, trend.Path)));
			var alarm = saved.FirstOrDefault(x => x.Path.EndsWith("alarm.csv", StringComparison.OrdinalIgnoreCase));
			if (alarm != null) ParseAlarms(result, File.ReadAllLines(Path.Combine(local, alarm.Path)));
			foreach (var prg in saved.Where(x => x.Path.EndsWith(".nc", StringComparison.OrdinalIgnoreCase)))
			{
				var lines = File.ReadAllLines(Path.Combine(local, prg.Path));
				var name = Path.GetFileNameWithoutExtension(prg.Path);
				foreach (var codes in result.PrgCodes) codes[name] = new McPrgCode(lines);
			}
			ReadProcessInfo(result, local, saved);
			result.HighSamplingMeasInfos.Read(mcId, BeginDate);
			return true;
		}

		/// <summary>Reads the runs that ended at the process ends, for overlaying.</summary>
		public static List<CutResult> ReadOverlayData(MachineInfo mc, List<ProcessEnd> ends, bool withPrograms)
		{
			var ret = new List<CutResult>();
			foreach (var end in ends)
			{
				var r = new CutResult { Mc = mc };
				using (var reader = new CutResultFileReader(end.StartDate))
				{
					if (reader.ReadAll(r, mc.McId, withPrograms)) ret.Add(r);
				}
			}
			return ret;
		}

		/// <summary>
		/// The alarms of the run: "alarm.csv" holds a header and one alarm a line "Begin,End,No,Message"; alarms with the
		/// same span are one record.
		/// </summary>
		internal static void ParseAlarms(CutResult result, string[] lines)
		{
			result.Alarms.Clear();
			foreach (var g in lines.Skip(1).Where(x => x.Length > 0).Select(x => x.Split(new[] { ',' }, 4))
				         .GroupBy(x => (x[0], x[1])))
			{
				result.Alarms.Add(new Powers.Analyzer.McAlarm
				{
					BeginDate = DateTime.Parse(g.Key.Item1, CultureInfo.InvariantCulture),
					EndDate = DateTime.Parse(g.Key.Item2, CultureInfo.InvariantCulture),
					Alarms = g.Select(x => x[2] + ": " + (x.Length > 3 ? x[3] : "")).ToList(),
				});
			}
		}

		internal static void Parse(CutResult result, string[] lines)
		{
			if (lines.Length < 2) return;
			var header = lines[0].Split(',');
			// A "ToolNo" column holds the tool in use; the other columns are trends.
			var toolNoColumn = Array.IndexOf(header, "ToolNo");
			var types = header.Skip(4).Select(x => Enum.TryParse<CutResultTrendType>(x, out var t) ? t : (CutResultTrendType?)null).ToList();
			var paths = new Dictionary<int, PathResult>();
			DateTime? first = null, last = null;
			foreach (var line in lines.Skip(1).Where(x => x.Length > 0))
			{
				var cells = line.Split(',');
				var date = DateTime.Parse(cells[0], CultureInfo.InvariantCulture);
				var pathNo = int.Parse(cells[1], CultureInfo.InvariantCulture);
				first ??= date;
				last = date;
				if (paths.TryGetValue(pathNo, out var path).Equals(false))
				{
					path = new PathResult { BeginDate = date, TrendInterval = result.TrendInterval };
					paths[pathNo] = path;
				}
				var span = path.PrgSpans.LastOrDefault();
				var block = int.Parse(cells[3], CultureInfo.InvariantCulture);
				if (span == null || span.PrgName != cells[2] || span.BlockNo != block)
				{
					span = new PrgSpan { PrgName = cells[2], BlockNo = block, BeginDate = date, EndDate = date };
					path.PrgSpans.Add(span);
				}
				span.EndDate = date;
				path.SampleSpans.Add(span);
				for (var i = 0; i < types.Count; i++)
				{
					if (types[i] is CutResultTrendType type == false) continue;
					if (path.Trends.TryGetValue(type, out var v).Equals(false)) path.Trends[type] = v = new List<float>();
					v.Add(float.TryParse(cells[4 + i], NumberStyles.Float, CultureInfo.InvariantCulture, out var f) ? f : float.NaN);
				}
				if (toolNoColumn >= 0) path.ToolNos.Add(int.TryParse(cells[toolNoColumn], NumberStyles.Integer, CultureInfo.InvariantCulture, out var no) ? no : ToolRelated.Tool.InvalidNo);
			}
			result.PathResults.Clear();
			result.PrgCodes.Clear();
			foreach (var kv in paths.OrderBy(x => x.Key))
			{
				// The samples' interval is the one their Date column holds.
				var path = kv.Value;
				if (path.SampleSpans.Count > 1) path.TrendInterval = (path.PrgSpans.Last().EndDate - path.BeginDate).TotalMilliseconds / (path.SampleSpans.Count - 1);
				result.PathResults.Add(path);
				result.PrgCodes.Add(new Dictionary<string, McPrgCode>());
				// The path's tools (the files name none: a tool is known by its number).
				result.Tools.GetPathTools(result.PathResults.Count - 1);
			}
			if (result.PathResults.Count > 0) result.TrendInterval = result.PathResults[0].TrendInterval;
			result.BeginDate = first ?? result.BeginDate;
			result.EndDate = last ?? result.BeginDate;
		}

		public void Dispose()
		{
		}
	}
}
