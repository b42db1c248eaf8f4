using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Linq;
using GalleVio;
using Ralvero.Common.Data;
using Ralvero.VALVARIO.KMLib.Mc;

namespace Ralvero.VALVARIO.KMLib.Work
{
	/// <summary>
	/// One high-speed sampling measurement taken during a run. The logger keeps it in the run's
	/// folder as "HighSampling/{start yyyyMMddHHmmssfff}_{setting id}.csv": a header
	/// "Msec,{channel name}…" and one row per sample (the time in ms from the start, then one value
	/// per channel).
	/// </summary>
	public class HighSamplingMeasInfo
	{
		public const string DirName = "HighSampling";
		const string DateFormat = "yyyyMMddHHmmssfff";

		/// <summary>When the measurement started.</summary>
		public DateTime MeasStartDate { get; set; }

		/// <summary>The id of the high-speed sampling setting it was measured with.</summary>
		public string CondId { get; set; } = "";

		/// <summary>The file on the server.</summary>
		public string Path { get; set; } = "";

		/// <summary>Milliseconds between two samples (known once the data is read).</summary>
		public double TrendInterval { get; set; } = 1;

		/// <summary>The file name of a measurement.</summary>
		public static string GetFileName(DateTime measStartDate, string condId)
			=> measStartDate.ToString(DateFormat, CultureInfo.InvariantCulture) + "_" + condId + ".csv";

		/// <summary>The measurement a server file holds (null when the name is not one).</summary>
		public static HighSamplingMeasInfo FromPath(string path)
		{
			var name = System.IO.Path.GetFileNameWithoutExtension((path ?? "").Replace('\\', '/').Split('/').Last());
			var i = name.IndexOf('_');
			if (i < 0 || DateTime.TryParseExact(name.Substring(0, i), DateFormat, CultureInfo.InvariantCulture, DateTimeStyles.None, out var date) == false)
			{
				return null;
			}
			return new HighSamplingMeasInfo { MeasStartDate = date, CondId = name.Substring(i + 1), Path = path };
		}
	}

	public partial class HighSamplingMeasInfoList
	{
		/// <summary>Reads which measurements the server keeps for the run of the machine.</summary>
		public void Read(string mcId, DateTime cutBeginDate)
		{
			MeasInfos.Clear();
			if (App.Service == null || string.IsNullOrEmpty(mcId)) return;
			var files = App.Service.SearchFileInfos(CutResultFileReader.GetDir(mcId, cutBeginDate) + "/" + HighSamplingMeasInfo.DirName) ?? new List<ServerFileInfo>();
			MeasInfos.AddRange(files.Select(x => HighSamplingMeasInfo.FromPath(x.Path)).Where(x => x != null).OrderBy(x => x.MeasStartDate));
		}
	}

	/// <summary>The high-rate data of a path: one trend per measured channel.</summary>
	public class HighSamplingResult
	{
		/// <summary>The measurement the data is of.</summary>
		public HighSamplingMeasInfo Info { get; set; } = new HighSamplingMeasInfo();

		/// <summary>The channels (no trend type; named after the channel).</summary>
		public List<CutResultTrendInfo> CutResultTrendInfos { get; } = new List<CutResultTrendInfo>();

		/// <summary>The values of each channel, in the order of <see cref="CutResultTrendInfos"/>.</summary>
		public List<List<float>> Trends { get; } = new List<List<float>>();

		public int TrendCount => CutResultTrendInfos.Count;

		/// <summary>The values of a channel (null when the data has no such channel).</summary>
		public List<float> GetTrends(CutResultTrendInfo info)
		{
			var i = CutResultTrendInfos.IndexOf(info);
			if (i < 0) i = CutResultTrendInfos.FindIndex(x => x.NameWithUnit == info?.NameWithUnit);
			return i < 0 ? null : Trends[i];
		}

		/// <summary>The time of each sample (from the measurement's start).</summary>
		public List<DateTime> GetDates(double intervalMs)
		{
			var count = Trends.Select(x => x.Count).DefaultIfEmpty(0).Max();
			return Enumerable.Range(0, count).Select(i => Info.MeasStartDate.AddMilliseconds(i * intervalMs)).ToList();
		}
	}

	public partial class PathResult
	{
		/// <summary>The high-speed sampling data read for the path (empty until read).</summary>
		public HighSamplingResult HighSamplingResult { get; set; } = new HighSamplingResult();
	}

	public partial class CutResult
	{
		/// <summary>A run of the machine (read with <see cref="CutResultFileReader"/>).</summary>
		public CutResult(MachineInfo mc)
		{
			Mc = mc ?? new MachineInfo();
		}

		/// <summary>Part, process and material of the run's main program (from the run's process.ini).</summary>
		public McPrgInfo MainPgInfo { get; set; } = new McPrgInfo();

		/// <summary>The main program of the target path.</summary>
		public string MainPrgName => MainPrgNoStr;

		/// <summary>The programs of the target path.</summary>
		public McPrgCodes TargetPathPrgCodes => new McPrgCodes(PrgCodes.ElementAtOrDefault(TargetPathNo) ?? new Dictionary<string, McPrgCode>());

		/// <summary>The machine's operations during the run (read from the server).</summary>
		public Operation.Operations GetOperations()
		{
			var ops = new Operation.Operations();
			ops.Read(Mc, BeginDate, EndDate.AddSeconds(1));
			return ops;
		}
	}

	public partial class CutResultFileReader
	{
		/// <summary>
		/// Reads the run's "process.ini" (section Process: PartCode, ProcessName, Material) into
		/// <see cref="CutResult.MainPgInfo"/>; a run without one keeps empty values.
		/// </summary>
		static void ReadProcessInfo(CutResult result, string local, List<ServerFileInfo> saved)
		{
			var file = saved.FirstOrDefault(x => x.Path.EndsWith("process.ini", StringComparison.OrdinalIgnoreCase));
			result.MainPgInfo = new McPrgInfo();
			if (file == null) return;
			result.MainPgInfo.Read(Path.Combine(local, file.Path));
		}

		/// <summary>
		/// Reads a high-speed sampling measurement of the run into its target path (false when it is
		/// missing or holds no data).
		/// </summary>
		public bool ReadHighSamplingData(CutResult result, HighSamplingMeasInfo info)
		{
			if (info == null || App.Service == null) return false;
			var local = System.IO.Path.Combine(App.TempDir, "HighSampling");
			var saved = App.Service.ReadFiles(new List<string> { info.Path }, local, false);
			var file = saved?.FirstOrDefault();
			if (file == null || file.Exists == false) return false;
			var lines = File.ReadAllLines(System.IO.Path.Combine(local, file.Path)).Where(x => x.Trim().Length > 0).ToList();
			if (lines.Count < 2) return false;

			var data = new HighSamplingResult { Info = info };
			foreach (var name in lines[0].Split(',').Skip(1))
			{
				data.CutResultTrendInfos.Add(new CutResultTrendInfo { NameWithUnit = name.Trim() });
				data.Trends.Add(new List<float>());
			}
			var times = new List<double>();
			foreach (var line in lines.Skip(1))
			{
				var cells = line.Split(',');
				times.Add(double.Parse(cells[0], CultureInfo.InvariantCulture));
				for (var i = 0; i < data.Trends.Count; i++)
				{
					data.Trends[i].Add(i + 1 < cells.Length && float.TryParse(cells[i + 1], NumberStyles.Float, CultureInfo.InvariantCulture, out var v) ? v : float.NaN);
				}
			}
			info.TrendInterval = times.Count >= 2 ? times[1] - times[0] : 1;

			if (result.PathResults.Count == 0)
			{
				result.PathResults.Add(new PathResult { BeginDate = result.BeginDate, TrendInterval = result.TrendInterval });
				result.PrgCodes.Add(new Dictionary<string, McPrgCode>());
			}
			result.TargetPathResult.HighSamplingResult = data;
			return true;
		}
	}
}

namespace Ralvero.VALVARIO.KMLib.Mc
{
	/// <summary>What a run's main program is for: part code, process and work material.</summary>
	public class McPrgInfo : ConfigBase
	{
		/// <summary>Whether the process name is the one of no particular process (blank).</summary>
		public static bool IsDefaultProcess(string processName) => string.IsNullOrWhiteSpace(processName);

		public string PartCode { get; set; } = "";
		public string ProcessName { get; set; } = "";
		public string Material { get; set; } = "";

		IniFlow<McPrgInfo> Flow
		{
			get
			{
				var flow = new IniFlow<McPrgInfo>(this);
				flow.AddSection("Process");
				flow.Add(x => x.PartCode, "");
				flow.Add(x => x.ProcessName, "");
				flow.Add(x => x.Material, "");
				return flow;
			}
		}

		protected override bool ReadInner(IniBase ini) => Flow.Read(ini);

		protected override bool WriteInner(IniBase ini, bool all) => Flow.Write(ini, all);
	}

	/// <summary>The programs of a path by name.</summary>
	public class McPrgCodes
	{
		public McPrgCodes(Dictionary<string, McPrgCode> items)
		{
			Items = items;
		}

		public Dictionary<string, McPrgCode> Items { get; }
	}
}
