using System;
using System.Collections.Generic;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using GalleVio.LoadViews;
using OfficeOpenXml;
using Ralvero.Common.Data;
using Ralvero.Common.UI;
using Ralvero.VALVARIO.KMLib;
using Ralvero.VALVARIO.KMLib.Operation;
using Ralvero.VALVARIO.KMLib.Work;

namespace Ralvero.VALVARIO.KMV.Controls
{
	/// <summary>A load-result view with one chart; the rows it draws are also what it writes to Excel.</summary>
	public class LoadGraphViewBase : LoadViewBase
	{
		protected readonly TChartEx graph = new TChartEx { Dock = DockStyle.Fill };

		public LoadGraphViewBase()
		{
			Controls.Add(graph);
			graph.Legend.Visible = true;
			graph.Legend.Alignment = Steema.TeeChart.LegendAlignments.Top;
			graph.YAxis.Labels.Style = Steema.TeeChart.AxisLabelStyle.Value;
		}

		/// <summary>The header and rows of the drawn data (what the Excel sheet gets).</summary>
		protected List<string> Header { get; } = new List<string>();
		protected List<List<object>> Rows { get; } = new List<List<object>>();

		/// <summary>The first day of the group a time falls in (day, week from Monday, month).</summary>
		protected DateTime GroupKey(DateTime date)
		{
			switch (Config.AggregateType)
			{
				case LoadAggregateType.EveryWeek: return date.Date.AddDays(-(((int)date.DayOfWeek + 6) % 7));
				case LoadAggregateType.MonthOnly: return new DateTime(date.Year, date.Month, 1);
				default: return date.Date;
			}
		}

		/// <summary>The groups of the period (its end date's day included), in order.</summary>
		protected List<DateTime> GroupKeys()
		{
			var ret = new List<DateTime>();
			for (var d = Config.BeginDate.Date; d <= Config.EndDate; d = d.AddDays(1))
			{
				var k = GroupKey(d);
				if (ret.Contains(k) == false) ret.Add(k);
			}
			return ret;
		}

		/// <summary>The operations of the shown machines (of the path chosen, all when none).</summary>
		protected List<Operation> ReadOperations(bool reload)
			=> Seq.GetOperations(reload)
				.Where(x => SelectedPathIndex == LoadResult.AggregateAllPathNo || SelectedPathIndex <= 0 || x.PathNo == SelectedPathIndex)
				.ToList();

		public override void Draw() => Skin.Progress(Program.ResStr.Get(nameof(LoadViewBase), 4), () => DrawGraph(false));

		public override void Redraw() => DrawGraph(true);

		private void DrawGraph(bool reload)
		{
			var ops = ReadOperations(reload);
			Header.Clear();
			Rows.Clear();
			graph.Series.Clear();
			DrawInner(ops);
			if (graph.Series.Count == 0) graph.AddDummySeries();
			graph.Refresh();
		}

		/// <summary>Fills <see cref="Header"/>/<see cref="Rows"/> and the chart from the operations.</summary>
		protected virtual void DrawInner(List<Operation> ops)
		{
		}

		/// <summary>The part of an operation inside [begin, end).</summary>
		protected static TimeSpan Overlap(Operation op, DateTime begin, DateTime end)
		{
			var b = op.BeginDate > begin ? op.BeginDate : begin;
			var e = op.EndDate < end ? op.EndDate : end;
			return e > b ? e - b : TimeSpan.Zero;
		}

		/// <summary>The end of a group that starts on the day.</summary>
		protected DateTime GroupEnd(DateTime key)
		{
			switch (Config.AggregateType)
			{
				case LoadAggregateType.EveryWeek: return key.AddDays(7);
				case LoadAggregateType.MonthOnly: return key.AddMonths(1);
				default: return key.AddDays(1);
			}
		}

		protected string GroupLabel(DateTime key)
			=> Config.AggregateType == LoadAggregateType.Daily ? key.ToString("MM/dd") : key.ToString("MM/dd") + "\n-" + GroupEnd(key).AddDays(-1).ToString("MM/dd");

		public override bool CreateResultSheet(Action<ExcelWorksheet> onCreatedAct)
		{
			if (Rows.Count == 0) return false;
			using (var package = new ExcelPackage())
			{
				var sheet = package.Workbook.Worksheets.Add(Config.GraphType.Name(""));
				for (var c = 0; c < Header.Count; c++) sheet.Cells[1, c + 1].Value = Header[c];
				for (var r = 0; r < Rows.Count; r++)
				{
					for (var c = 0; c < Rows[r].Count; c++) sheet.Cells[r + 2, c + 1].Value = Rows[r][c];
				}
				onCreatedAct(sheet);
			}
			return true;
		}
	}

	/// <summary>The load graph: the spindle load of the target machine over time (of the tool chosen, all when none).</summary>
	public class LoadView : LoadGraphViewBase
	{
		protected override void DrawInner(List<Operation> ops)
		{
			Header.AddRange(new[] { ResStr(1), ResStr(2), ResStr(3), ResStr(4) });
			var mcId = Config.TargetMc?.McId;
			var points = ops.Where(x => x.McInfo?.McId == mcId && double.IsNaN(x.Load) == false && (Config.ToolNo < 0 || x.ToolNo == Config.ToolNo))
				.OrderBy(x => x.BeginDate).ToList();
			foreach (var op in points) Rows.Add(new List<object> { op.BeginDate, op.ToolNo, op.PrgName, op.Load });
			var line = graph.AddLineSeries(points.Select(x => x.BeginDate.ToOADate()).ToList(), points.Select(x => x.Load).ToList(), Color.RoyalBlue);
			line.Title = Config.TargetMc?.Name ?? "";
			graph.XAxis.Labels.DateTimeFormat = "MM/dd HH:mm";
			graph.YAxis.Title.Text = ResStr(4);
		}

		private static string ResStr(int no) => Program.ResStr.Get(nameof(LoadView), no);
	}

	/// <summary>The operation-rate graph: per group of days, the share of time each machine ran its programs.</summary>
	public class OperationView : LoadGraphViewBase
	{
		protected override void DrawInner(List<Operation> ops)
		{
			var keys = GroupKeys();
			Header.Add(ResStr(1));
			var mcs = Config.GetTargetMcs();
			Header.AddRange(mcs.Select(x => x.Name));
			var rates = mcs.Select(mc => keys.Select(k =>
			{
				var end = GroupEnd(k);
				var run = ops.Where(x => x.McInfo?.McId == mc.McId && x.Type.IsPrgExec(true)).Sum(x => Overlap(x, k, end).TotalSeconds);
				return Math.Round(run / (end - k).TotalSeconds * 100, 1);
			}).ToList()).ToList();
			for (var i = 0; i < keys.Count; i++)
			{
				var row = new List<object> { keys[i] };
				row.AddRange(rates.Select(x => (object)x[i]));
				Rows.Add(row);
			}
			var xs = Enumerable.Range(0, keys.Count).Select(x => (double)x).ToList();
			for (var m = 0; m < mcs.Count; m++)
			{
				var bar = graph.AddBarSeries(xs, rates[m], keys.Select(GroupLabel).ToList(), graph.GetStandardBarColor(m));
				bar.Title = mcs[m].Name;
			}
			graph.YAxis.Title.Text = ResStr(2);
		}

		private static string ResStr(int no) => Program.ResStr.Get(nameof(OperationView), no);
	}

	/// <summary>
	/// The operation graph: per group of days, the hours of the target machine in each operation state
	/// (stacked), the pieces finished and the target operation rate.
	/// </summary>
	public class OperationAggeregateView : LoadGraphViewBase
	{
		private AppValuesConfig appValues;
		private double targetRate = double.NaN;

		/// <summary>The pieces finished per group (drawn over the bars).</summary>
		public Dictionary<DateTime, int> GraphVolumes { get; set; }

		/// <summary>The line of the piece labels.</summary>
		public Steema.TeeChart.Styles.Line VolumeLabelLine { get; set; }

		/// <summary>The piece labels per group.</summary>
		public List<string> VolumeLabels { get; set; }

		public void Init(AppValuesConfig values) => appValues = values;

		/// <summary>Draws the target operation rate (percent of a group's hours) as a line.</summary>
		public void DrawTargetOperationRate(double rate)
		{
			targetRate = rate;
			foreach (var tool in graph.Tools.OfType<Steema.TeeChart.Tools.ColorLine>().ToList()) graph.Tools.Remove(tool);
			if (double.IsNaN(rate) || Rows.Count == 0) return;
			var hours = (GroupEnd(GroupKeys().FirstOrDefault()) - GroupKeys().FirstOrDefault()).TotalHours;
			graph.YAxis.AddLineTool(hours * rate / 100, Color.Red);
			graph.Refresh();
		}

		protected override void DrawInner(List<Operation> ops)
		{
			var keys = GroupKeys();
			var mcId = Config.TargetMc?.McId;
			var mine = ops.Where(x => x.McInfo?.McId == mcId).ToList();
			var types = mine.Select(x => x.Type).Distinct().OrderBy(x => x).ToList();
			Header.Add(ResStr(1));
			Header.AddRange(types.Select(x => x.Name()));
			Header.Add(ResStr(2));
			var hours = types.Select(t => keys.Select(k => Math.Round(mine.Where(x => x.Type == t).Sum(x => Overlap(x, k, GroupEnd(k)).TotalHours), 2)).ToList()).ToList();
			GraphVolumes = keys.ToDictionary(k => k, k => mine.Where(x => x.EndDate >= k && x.EndDate < GroupEnd(k)).Sum(x => x.VolumeCount));
			VolumeLabels = keys.Select(k => GraphVolumes[k].ToString()).ToList();
			for (var i = 0; i < keys.Count; i++)
			{
				var row = new List<object> { keys[i] };
				row.AddRange(hours.Select(x => (object)x[i]));
				row.Add(GraphVolumes[keys[i]]);
				Rows.Add(row);
			}
			var xs = Enumerable.Range(0, keys.Count).Select(x => (double)x).ToList();
			for (var t = 0; t < types.Count; t++)
			{
				var bar = graph.AddBarSeries(xs, hours[t], keys.Select(k => GroupLabel(k) + "\n" + GraphVolumes[k]).ToList(), KMLib.Controls.Gui.GetBarGraphColor((int)types[t]));
				bar.Title = types[t].Name();
				bar.MultiBar = Steema.TeeChart.Styles.MultiBars.Stacked;
			}
			graph.YAxis.Title.Text = ResStr(3);
			if (double.IsNaN(targetRate) == false) DrawTargetOperationRate(targetRate);
		}

		private static string ResStr(int no) => Program.ResStr.Get(nameof(OperationAggeregateView), no);
	}
}
