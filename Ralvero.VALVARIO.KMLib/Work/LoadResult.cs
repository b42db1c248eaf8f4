using System;
using System.Collections.Generic;
using System.Linq;
using GalleVio.AzureDb;
using Ralvero.Common.Data;

namespace Ralvero.VALVARIO.KMLib.Work
{
	/// <summary>The graphs of the load-result app.</summary>
	public enum LoadGraphType
	{
		TimeChart,
		Load,
		Range,
		Operation,
		OperationRate,
		Volume,
		BarChartProductList,
		GanttChartForMachinery,
		GanttChartToolNo,
		GanttChartProductName,
	}

	public static class LoadGraphTypeMixIn
	{
		/// <summary>The menu id of the app that shows the graph.</summary>
		public static string MenuId(this LoadGraphType type) => "LoadResult" + type;

		public static string Name(this LoadGraphType type, string language = null) => type.ToString();
	}

	/// <summary>How produced volumes are counted.</summary>
	public enum VolumeAggregateType
	{
		ProcessName,
		WorkPartsNo,
		MainPrgNo,
	}

	public static class VolumeAggregateTypeMixIn
	{
		public static List<VolumeAggregateType> GetAll() => Enum.GetValues(typeof(VolumeAggregateType)).Cast<VolumeAggregateType>().ToList();

		public static string Name(this VolumeAggregateType type) => type.ToString();

		public static string GraphDisplayStr(VolumeAggregateType type) => type.Name();
	}

	/// <summary>What the load-result app shows: machine(s), period and graph.</summary>
	public class LoadResultConfig : ConfigBase
	{
		public LoadGraphType GraphType { get; set; } = LoadGraphType.TimeChart;
		public MachineInfo TargetMc { get; set; } = new MachineInfo();
		public List<MachineInfo> AddMcList { get; } = new List<MachineInfo>();
		public DateTime BeginDate { get; set; } = DateTime.Today;
		public DateTime EndDate { get; set; } = DateTime.Today.AddDays(1);
		public int ToolNo { get; set; } = -1;
		public bool IsAutoUpdate { get; set; }
		public bool EnableDayNightShiftTime { get; set; }
		public VolumeAggregateType DispVolumeAggregateType { get; set; }
		public int AggregateType { get; set; }
		public double AnimeSpeedPer { get; set; } = 100;
		public Range<double> AnimeSpeedPerRange => new Range<double>(10, 1000, 10);

		/// <summary>The machines shown: the target and the added ones.</summary>
		public List<MachineInfo> GetTargetMcs() => new[] { TargetMc }.Concat(AddMcList).Where(x => x != null).ToList();

		/// <summary>"machine, begin - end" for reports.</summary>
		public string GetStatus => $"{TargetMc?.Name} {BeginDate:yyyy/MM/dd HH:mm} - {EndDate:yyyy/MM/dd HH:mm}";

		private IniFlow<LoadResultConfig> CreateFlow()
		{
			var f = new IniFlow<LoadResultConfig>(this);
			f.Add(x => x.GraphType, LoadGraphType.TimeChart);
			f.Add(x => x.BeginDate, DateTime.Today);
			f.Add(x => x.EndDate, DateTime.Today.AddDays(1));
			f.Add(x => x.ToolNo, -1);
			f.Add(x => x.IsAutoUpdate, false);
			f.Add(x => x.EnableDayNightShiftTime, false);
			f.Add(x => x.DispVolumeAggregateType, VolumeAggregateType.ProcessName);
			f.Add(x => x.AggregateType, 0);
			f.Add(x => x.AnimeSpeedPer, 100d);
			return f;
		}

		protected override bool ReadInner(IniBase ini) => CreateFlow().Read(ini);

		protected override bool WriteInner(IniBase ini, bool all) => CreateFlow().Write(ini, all);

		public override void Validate()
		{
			if (EndDate <= BeginDate) EndDate = BeginDate.AddDays(1);
		}
	}

	/// <summary>The load results of machines in a period (what the load-result app shows).</summary>
	public class LoadResult
	{
		/// <summary>The path index that stands for all paths together.</summary>
		public const int AggregateAllPathNo = -1;

		public LoadResultConfig Config { get; } = new LoadResultConfig();

		/// <summary>The process ends grouped by day (the day the process ended).</summary>
		public Dictionary<DateTime, List<ProcessEnd>> GetCountUpProcessEnd(List<ProcessEnd> ends)
			=> ends.GroupBy(x => x.EndDate.Date).OrderBy(x => x.Key).ToDictionary(x => x.Key, x => x.ToList());
	}

	/// <summary>A period between two times.</summary>
	public class DateTimeRange : IDateTimeRange
	{
		public DateTime BeginDate { get; set; }
		public DateTime EndDate { get; set; }
	}

	/// <summary>Linear interpolation in a table.</summary>
	public static class Interpolation
	{
		/// <summary>The y of x on the polyline through the points xs/ys (ends held).</summary>
		public static double Find(IList<double> xs, IList<double> ys, double x)
		{
			if (xs.Count == 0) return 0;
			if (x <= xs[0]) return ys[0];
			for (var i = 1; i < xs.Count; i++)
			{
				if (x <= xs[i])
				{
					var t = (x - xs[i - 1]) / (xs[i] - xs[i - 1]);
					return ys[i - 1] + t * (ys[i] - ys[i - 1]);
				}
			}
			return ys[ys.Count - 1];
		}
	}

	/// <summary>How many of a kind were made.</summary>
	public class VolumeCount
	{
		public int Count { get; set; }
	}

	/// <summary>The produced volume of one kind of work (process) of a machine, per day.</summary>
	public class Volume
	{
		public MachineInfo McInfo { get; set; }
		public string ProcessStr { get; set; } = "";
		public string ProcessStrMcName => ProcessStr + " (" + McInfo?.Name + ")";
		public Dictionary<DateTime, VolumeCount> Count { get; } = new Dictionary<DateTime, VolumeCount>();

		public static Volume FromProcessEnd(ProcessEnd end, VolumeAggregateType type, List<MachineInfo> mcs)
			=> new Volume
			{
				McInfo = mcs.FirstOrDefault(x => x.McId == end.McId),
				ProcessStr = type == VolumeAggregateType.WorkPartsNo ? end.WorkPartsNo
					: type == VolumeAggregateType.MainPrgNo ? end.MainPrgNo : end.ProcessName,
			};

		public static Volume FromOperation(Operation.Operation op, VolumeAggregateType type)
			=> new Volume { McInfo = op.McInfo, ProcessStr = op.ProcessName };

		public static bool EqualsInfo(Volume a, Volume b) => a.McInfo?.McId == b.McInfo?.McId && a.ProcessStr == b.ProcessStr;
	}

	/// <summary>Planned or measured times of a tool (seconds, by kind of time).</summary>
	public class TimeStudy
	{
		public Dictionary<TimeAggregateType, double> Times { get; } = new Dictionary<TimeAggregateType, double>();
		public double SumTime => Times.Values.Sum();
	}

	/// <summary>Kinds of machining time.</summary>
	public enum TimeAggregateType
	{
		Cutting,
		RapidFeed,
		Atc,
		Other,
	}

	public static class TimeAggregateTypeMixIn
	{
		public static List<TimeAggregateType> GetAll() => Enum.GetValues(typeof(TimeAggregateType)).Cast<TimeAggregateType>().ToList();

		public static string Name(this TimeAggregateType type) => type.ToString();
	}

	/// <summary>Times by tool number.</summary>
	public class TimeStudyDictionary : Dictionary<int, TimeStudy>
	{
		public TimeStudy PlanOf(int toolNo) => TryGetValue(toolNo, out var t) ? t : new TimeStudy();
	}

	/// <summary>What the multi-run cutting-force equalisation searches: machine, process, period.</summary>
	public class CutResultMultiLoadEqualizeConfig : ConfigBase
	{
		public MachineInfo TargetMc { get; set; }
		public GalleVio.PipeProcessInfo TargetProcess { get; set; }
		public DateTime BeginDate { get; set; } = DateTime.Today.AddDays(-7);
		public DateTime EndDate { get; set; } = DateTime.Today.AddDays(1);
		public DateTime SelectedBeginDate { get; set; }

		protected override bool ReadInner(IniBase ini) => true;

		protected override bool WriteInner(IniBase ini, bool all) => true;

		/// <summary>Keeps the period the right way round.</summary>
		public void Validated()
		{
			if (EndDate < BeginDate) (BeginDate, EndDate) = (EndDate, BeginDate);
		}
	}

	/// <summary>What the bottleneck search looks at: machines, work, period.</summary>
	public class NeckProcessSearchConfig : ConfigBase
	{
		public List<MachineInfo> TargetMc { get; set; } = new List<MachineInfo>();
		public string TargetPartsNo { get; set; } = "";
		public DateTime BeginDate { get; set; } = DateTime.Today.AddDays(-7);
		public DateTime EndDate { get; set; } = DateTime.Today.AddDays(1);
		public DateTime SelectedBeginDate { get; set; }
		public bool McSearchEnabled { get; set; } = true;

		protected override bool ReadInner(IniBase ini) => true;

		protected override bool WriteInner(IniBase ini, bool all) => true;

		public void Validated()
		{
			if (EndDate < BeginDate) (BeginDate, EndDate) = (EndDate, BeginDate);
		}

		/// <summary>Replaces the target machines by the full records of the same ids.</summary>
		public void ComplementTargetMc(List<MachineInfo> all)
		{
			TargetMc = TargetMc.Select(x => all.FirstOrDefault(y => y.McId == x.McId) ?? x).ToList();
		}
	}

	/// <summary>Tells which equalisation condition a control switched to.</summary>
	public class LoadEqualizeConditionNoEventArgs : EventArgs
	{
		public LoadEqualizeConditionNoEventArgs(int configNo) => ConfigNo = configNo;

		public int ConfigNo { get; }
	}
}
