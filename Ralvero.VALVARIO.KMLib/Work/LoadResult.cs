using System;
using System.Collections.Generic;
using System.Linq;
using GalleVio.AzureDb;
using Ralvero.Common.Data;
using GalleVio.LoadViews;

namespace Ralvero.VALVARIO.KMLib.Work
{
	public static class LoadGraphTypeMixIn
	{
		/// <summary>The menu id of the app that shows the graph.</summary>
		public static string MenuId(this LoadGraphType type) => "LoadResult" + (int)type;

		/// <summary>The graph's name in the language ("" = the current one), from the "LoadGraphType" string table section.</summary>
		public static string Name(this LoadGraphType type, string language = null)
			=> App.ResStr == null ? type.ToString()
			: string.IsNullOrEmpty(language) ? App.ResStr.Get("LoadGraphType", (int)type + 1)
			: App.ResStr.Get("LoadGraphType", (int)type + 1, language);

		/// <summary>The window icon of the graph (the application's).</summary>
		public static System.Drawing.Icon Icon(this LoadGraphType type) => System.Drawing.SystemIcons.Application;
	}

	/// <summary>The legend kinds of the volume graph: per machine, or per process and machine.</summary>
	public static class VolumeAggregateTypeMixIn
	{
		public static List<AggregateType> GetAll() => new List<AggregateType> { AggregateType.TotalCount, AggregateType.工程別 };

		public static string Name(this AggregateType type) => App.ResStr?.Get("VolumeAggregateType", (int)type + 1) ?? type.ToString();

		public static string GraphDisplayStr(AggregateType type) => type.Name();
	}

	/// <summary>What the load-result app shows: machine(s), period and graph.</summary>
	public class LoadResultConfig : ConfigBase
	{
		public LoadGraphType GraphType { get; set; } = LoadGraphType.TimeChart;
		public MachineInfo TargetMc { get; set; } = new MachineInfo();
		public List<MachineInfo> AddMcList { get; } = new List<MachineInfo>();
		public DateTime BeginDate { get; set; } = DateTime.Today;
		/// <summary>The last day shown (its whole day, as the begin date's).</summary>
		public DateTime EndDate { get; set; } = DateTime.Today;
		public int ToolNo { get; set; } = -1;
		public bool IsAutoUpdate { get; set; }
		public bool EnableDayNightShiftTime { get; set; }
		public AggregateType DispVolumeAggregateType { get; set; } = GalleVio.AzureDb.AggregateType.TotalCount;
		public LoadAggregateType AggregateType { get; set; }
		public double AnimeSpeedPer { get; set; } = 100;
		public Range<double> AnimeSpeedPerRange => new Range<double>(10, 1000, 10);

		/// <summary>The machines shown: the target and the added ones.</summary>
		public List<MachineInfo> GetTargetMcs() => new[] { TargetMc }.Concat(AddMcList).Where(x => x != null).ToList();

		/// <summary>"machine, begin - end" for reports.</summary>
		public string GetStatus => $"{TargetMc?.Name} {BeginDate:yyyy/MM/dd HH:mm} - {EndDate:yyyy/MM/dd HH:mm}";

		/// <summary>The target machine's id (the ini keeps the machines by id).</summary>
		public string TargetMcId
		{
			get => TargetMc?.McId ?? "";
			set => TargetMc = string.IsNullOrEmpty(value) ? new MachineInfo() : new MachineInfo { McId = value };
		}

		/// <summary>The added machines' ids.</summary>
		public List<string> AddMcIds
		{
			get => AddMcList.Select(x => x.McId).ToList();
			set
			{
				AddMcList.Clear();
				AddMcList.AddRange((value ?? new List<string>()).Where(x => string.IsNullOrEmpty(x) == false).Select(x => new MachineInfo { McId = x }));
			}
		}

		/// <summary>Copies the settings and takes over the other's machine records.</summary>
		public override void CopyFrom(ConfigBase src)
		{
			base.CopyFrom(src);
			if (src is LoadResultConfig c && ReferenceEquals(c, this) == false)
			{
				TargetMc = c.TargetMc;
				AddMcList.Clear();
				AddMcList.AddRange(c.AddMcList);
			}
		}

		private IniFlow<LoadResultConfig> CreateFlow()
		{
			var f = new IniFlow<LoadResultConfig>(this);
			f.Add(x => x.GraphType, LoadGraphType.TimeChart);
			f.Add(x => x.TargetMcId, "");
			f.Add(x => x.AddMcIds, new List<string>());
			f.Add(x => x.BeginDate, DateTime.Today);
			f.Add(x => x.EndDate, DateTime.Today);
			f.Add(x => x.ToolNo, -1);
			f.Add(x => x.IsAutoUpdate, false);
			f.Add(x => x.EnableDayNightShiftTime, false);
			f.Add(x => x.DispVolumeAggregateType, GalleVio.AzureDb.AggregateType.TotalCount);
			f.Add(x => x.AggregateType, LoadAggregateType.Daily);
			f.Add(x => x.AnimeSpeedPer, 100d);
			return f;
		}

		protected override bool ReadInner(IniBase ini) => CreateFlow().Read(ini);

		protected override bool WriteInner(IniBase ini, bool all) => CreateFlow().Write(ini, all);

		public override void Validate()
		{
			if (EndDate < BeginDate) EndDate = BeginDate;
		}
	}

	/// <summary>The load results of machines in a period (what the load-result app shows).</summary>
	public class LoadResult
	{
		/// <summary>The path index that stands for all paths together.</summary>
		public const int AggregateAllPathNo = -1;

		public LoadResultConfig Config { get; set; } = new LoadResultConfig();

		/// <summary>A copy with its own settings (changing it leaves this one as it is).</summary>
		public LoadResult Clone2()
		{
			var ret = new LoadResult();
			ret.Config.CopyFrom(Config);
			return ret;
		}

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

		public void Add(VolumeCount other) => Count += other.Count;
	}

	/// <summary>The produced volume of one kind of work (process) of a machine, per day.</summary>
	public class Volume
	{
		public MachineInfo McInfo { get; set; } = new MachineInfo();
		public string ProcessStr { get; set; } = "";
		public string ProcessStrMcName => ProcessStr + " (" + McInfo?.Name + ")";
		public Dictionary<DateTime, VolumeCount> Count { get; set; } = new Dictionary<DateTime, VolumeCount>();

		/// <summary>Adds pieces made on the day.</summary>
		public void CountUp(DateTime day, int count)
		{
			if (Count.TryGetValue(day, out var c) == false) Count[day] = c = new VolumeCount();
			c.Count += count;
		}

		/// <summary>Adds pieces made on the day, given as text (an empty or unreadable text counts one piece).</summary>
		public void CountUp(DateTime day, string count) => CountUp(day, int.TryParse(count, out var n) ? n : 1);

		public static Volume FromProcessEnd<T>(ProcessEnd end, AggregateType type, List<T> mcs) where T : MachineInfo
			=> new Volume
			{
				McInfo = mcs.FirstOrDefault(x => x.McId == end.McId) ?? new MachineInfo { McId = end.McId, Name = end.EquipmentName },
				ProcessStr = end.ProcessName,
			};

		public static Volume FromOperation(Operation.Operation op, AggregateType type)
			=> new Volume { McInfo = op.McInfo, ProcessStr = op.ProcessName };

		public static bool EqualsInfo(Volume a, Volume b) => a.McInfo?.McId == b.McInfo?.McId && a.ProcessStr == b.ProcessStr;
	}

	/// <summary>Planned or measured times of a tool (seconds, by kind of time; every kind is there).</summary>
	public class TimeStudy
	{
		public TimeStudy()
		{
			foreach (var type in TimeAggregateTypeMixIn.GetAll()) Times[type] = 0;
		}

		public Dictionary<TimeAggregateType, double> Times { get; } = new Dictionary<TimeAggregateType, double>();
		public double SumTime => Times.Values.Sum();
	}

	/// <summary>Kinds of machining time.</summary>
	public enum TimeAggregateType
	{
		Cutting,
		RapidFeed,
		Other,
	}

	public static class TimeAggregateTypeMixIn
	{
		public static List<TimeAggregateType> GetAll() => Enum.GetValues(typeof(TimeAggregateType)).Cast<TimeAggregateType>().ToList();

		public static string Name(this TimeAggregateType type) => App.ResStr?.Get(nameof(TimeAggregateType), (int)type) is string s && s.Length > 0 ? s : type.ToString();

		/// <summary>The operation the kind of time is spent in.</summary>
		public static OperationType ToOperationType(this TimeAggregateType type)
			=> type == TimeAggregateType.Cutting ? OperationType.Cut : type == TimeAggregateType.RapidFeed ? OperationType.FastFeed : OperationType.Other;

		public static System.Drawing.Color GraphColor(this TimeAggregateType type) => type.ToOperationType().GraphColor();

		/// <summary>The kind of time an operation counts as.</summary>
		public static TimeAggregateType FromOperationType(OperationType type)
			=> type == OperationType.Cut ? TimeAggregateType.Cutting : type == OperationType.FastFeed ? TimeAggregateType.RapidFeed : TimeAggregateType.Other;
	}

	/// <summary>Times by tool number.</summary>
	public class TimeStudyDictionary : Dictionary<int, TimeStudy>
	{
		public TimeStudyDictionary()
		{
		}

		/// <summary>The times measured in a run: the path's operations of the run, by tool and kind.</summary>
		public TimeStudyDictionary(ICutResult result, int pathNo)
		{
			var operations = new Operation.Operations();
			operations.Read(result.Mc, result.BeginDate, result.EndDate);
			foreach (var op in operations.Items.Where(x => x.PathNo == pathNo && x.ToolNo != ToolRelated.Tool.InvalidNo))
			{
				var begin = op.BeginDate < result.BeginDate ? result.BeginDate : op.BeginDate;
				var end = op.EndDate > result.EndDate ? result.EndDate : op.EndDate;
				if (end <= begin) continue;
				if (TryGetValue(op.ToolNo, out var study).Not()) this[op.ToolNo] = study = new TimeStudy();
				study.Times[TimeAggregateTypeMixIn.FromOperationType(op.Type)] += (end - begin).TotalSeconds;
			}
		}

		/// <summary>
		/// The planned times of a plan book (.xlsx): on the first sheet, under a header row, one row
		/// per tool with the tool number and the seconds of each kind (cutting, rapid feed, other).
		/// </summary>
		public TimeStudyDictionary(string planFilePath)
		{
			using (var package = new OfficeOpenXml.ExcelPackage(new System.IO.FileInfo(planFilePath)))
			{
				var sheet = package.Workbook.Worksheets.FirstOrDefault();
				if (sheet?.Dimension == null) return;
				for (var row = 2; row <= sheet.Dimension.End.Row; row++)
				{
					if (int.TryParse(sheet.Cells[row, 1].Text, out var toolNo).Not()) continue;
					var study = new TimeStudy();
					foreach (var (type, i) in TimeAggregateTypeMixIn.GetAll().Select((x, i) => (x, i)))
					{
						study.Times[type] = double.TryParse(sheet.Cells[row, i + 2].Text, out var sec) ? sec : 0;
					}
					this[toolNo] = study;
				}
			}
		}

		public TimeStudy PlanOf(int toolNo) => TryGetValue(toolNo, out var t) ? t : new TimeStudy();

		/// <summary>The times by tool number in ascending order.</summary>
		public KeyValueList<int, TimeStudy> SortedList()
		{
			var ret = new KeyValueList<int, TimeStudy>();
			ret.AddRange(this.OrderBy(x => x.Key));
			return ret;
		}
	}

	/// <summary>What the multi-run cutting-force equalisation searches: machine, process, period.</summary>
	public class CutResultMultiLoadEqualizeConfig : ConfigBase
	{
		public MachineInfo TargetMc { get; set; }
		public OneDayProcessInfo TargetProcess { get; set; }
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

		private IniFlow<NeckProcessSearchConfig> CreateFlow()
		{
			var f = new IniFlow<NeckProcessSearchConfig>(this);
			// The machines are kept as their ids (ComplementTargetMc fills in the records).
			f.AddRead(() => TargetMc = f.Ini.GetValue("TargetMc", new List<string>()).Select(x => new MachineInfo { McId = x }).ToList());
			f.AddWrite(() => f.Ini.SetValue("TargetMc", TargetMc.Select(x => x.McId).ToList()));
			f.Add(x => x.TargetPartsNo, "");
			f.Add(x => x.BeginDate, DateTime.Today.AddDays(-7));
			f.Add(x => x.EndDate, DateTime.Today.AddDays(1));
			f.Add(x => x.SelectedBeginDate, default(DateTime));
			f.Add(x => x.McSearchEnabled, true);
			return f;
		}

		protected override bool ReadInner(IniBase ini) => CreateFlow().Read(ini);

		protected override bool WriteInner(IniBase ini, bool all) => CreateFlow().Write(ini, all);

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
		public LoadEqualizeConditionNoEventArgs()
		{
		}

		public LoadEqualizeConditionNoEventArgs(int configNo) => ConfigNo = configNo;

		public int ConfigNo { get; set; }
	}
}
