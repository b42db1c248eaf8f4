using System;
using System.Collections.Generic;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using Ralvero.Common.Data;
using Ralvero.VALVARIO.KMLib.Controls;
using Ralvero.VALVARIO.KMLib.CutResults.CutPaths;
using Ralvero.VALVARIO.KMLib.Mc;
using Ralvero.VALVARIO.KMLib.Work;
using Steema.TeeChart;

namespace Ralvero.VALVARIO.KMLib.CutResults
{
	/// <summary>One machine's run shown in a cut-result window.</summary>
	public class CutResultSeqMc
	{
		public CutResultSeqMc(ICutResult result, int pathIndex)
		{
			Result = result;
			PathIndex = pathIndex;
		}

		public ICutResult Result { get; }
		public int PathIndex { get; set; }
		public PathResult PathResult => Result.PathResults.Count == 0 ? new PathResult() : Result.PathResults[Math.Min(PathIndex, Result.PathResults.Count - 1)];

		/// <summary>The alarms the machine raised during the run.</summary>
		public List<Powers.Analyzer.McAlarm> AlarmList => (Result as CutResult)?.Alarms ?? new List<Powers.Analyzer.McAlarm>();
	}

	/// <summary>The runs a cut-result window shows and which of them is selected.</summary>
	public class CutResultSeq
	{
		private int selectedMcIndex;

		public event EventHandler SelectedMcChanged = delegate { };

		public CutResultSeq()
		{
		}

		/// <summary>Shows one run's path (and tool: -1 all).</summary>
		public CutResultSeq(ICutResult result, int pathIndex, int toolNo)
		{
			SetResult(result, pathIndex);
			ToolNo = toolNo;
		}

		public List<CutResultSeqMc> Mcs { get; } = new List<CutResultSeqMc>();

		/// <summary>The tool shown (-1: all).</summary>
		public int ToolNo { get; set; } = -1;

		public int SelectedMcIndex
		{
			get => selectedMcIndex;
			set
			{
				selectedMcIndex = value;
				SelectedMcChanged(this, EventArgs.Empty);
			}
		}

		public CutResultSeqMc SelectedMc => Mcs.Count == 0 ? new CutResultSeqMc(new CutResultNull(), 0) : Mcs[Math.Min(selectedMcIndex, Mcs.Count - 1)];

		/// <summary>The selected run.</summary>
		public ICutResult Result => SelectedMc.Result;

		/// <summary>Shows one run (the first machine).</summary>
		public void SetResult(ICutResult result, int pathIndex)
		{
			Mcs.Clear();
			Mcs.Add(new CutResultSeqMc(result, pathIndex));
			SelectedMcIndex = 0;
		}
	}

	/// <summary>Tells a time (a click on a graph).</summary>
	public class DateTimeEventArg : EventArgs
	{
		public DateTimeEventArg(DateTime date) => Date = date;

		public DateTime Date { get; }
	}

	/// <summary>How one trend is drawn in a cut-result graph: shown, colour, scale, order (the trend itself is not saved).</summary>
	public class CutResultGraphDisplayItem : ConfigBase
	{
		public CutResultTrendInfo TrendInfo { get; set; }
		public bool Visible { get; set; } = true;

		/// <summary>Visibility per graph area.</summary>
		public bool[] Visibles { get; set; } = { true, false, false, false };

		public Color Color { get; set; } = Color.Blue;
		public List<Color> Colors { get; set; } = new List<Color>();
		public bool IsColorSet { get; set; }
		public bool IsAutoScale { get; set; } = true;
		public double Max { get; set; } = 100;
		public double Min { get; set; }
		public int OrderNumber { get; set; } = int.MaxValue;

		/// <summary>Takes how another item is drawn (not its trend).</summary>
		public void CopyConfigProp(CutResultGraphDisplayItem src)
		{
			Visible = src.Visible;
			Visibles = src.Visibles?.ToArray();
			Color = src.Color;
			Colors = src.Colors?.ToList() ?? new List<Color>();
			IsColorSet = src.IsColorSet;
			IsAutoScale = src.IsAutoScale;
			Max = src.Max;
			Min = src.Min;
			OrderNumber = src.OrderNumber;
		}

		/// <summary>A copy drawn the same, for the same trend.</summary>
		public override ConfigBase Clone()
		{
			var ret = new CutResultGraphDisplayItem { TrendInfo = TrendInfo };
			ret.CopyConfigProp(this);
			return ret;
		}

		private IniFlow<CutResultGraphDisplayItem> CreateFlow()
		{
			var f = new IniFlow<CutResultGraphDisplayItem>(this);
			f.Add(x => x.Visible, true);
			f.Add(x => x.Color, Color.Blue);
			f.Add(x => x.Colors, new List<Color>());
			f.Add(x => x.IsColorSet, false);
			f.Add(x => x.IsAutoScale, true);
			f.Add(x => x.Max, 100d);
			f.Add(x => x.Min, 0d);
			f.Add(x => x.OrderNumber, int.MaxValue);
			return f;
		}

		protected override bool ReadInner(IniBase ini) => CreateFlow().Read(ini);

		protected override bool WriteInner(IniBase ini, bool all) => CreateFlow().Write(ini, all);

		/// <summary>Items for the trends, keeping the settings of the items already there.</summary>
		public static List<CutResultGraphDisplayItem> CreateGraphDisplayItems(List<CutResultGraphDisplayItem> current, List<CutResultTrendInfo> infos)
		{
			var ret = new List<CutResultGraphDisplayItem>();
			var i = 0;
			foreach (var info in infos)
			{
				var found = current?.FirstOrDefault(x => x.TrendInfo?.TrendType == info.TrendType);
				ret.Add(found ?? new CutResultGraphDisplayItem { TrendInfo = info, OrderNumber = i });
				i++;
			}
			return ret.OrderBy(x => x.OrderNumber).ToList();
		}
	}

	/// <summary>A graph of a cut-result window (trends, FFT, 3D…).</summary>
	public interface ICutResultGraph
	{
		string GraphName { get; }
		bool Visible { get; set; }
		bool CanVisible { get; }
		Control ToolbarControl { get; }
		List<string> ItemNames { get; }
		string SelectedItemName { set; }
		PrgSpan SelectedSpan { set; }
		CutResultTrendInfo TrendInfo { set; }
		bool CanSave { get; }
		bool CanEditSetting { get; }
		bool CanEditScale { get; }
		void Init(CutResultSeq seq, CutPathGraphConfig config);
		void AttachCutGraphControl(CutGraph cutGraph);
		void Draw();
		void EditSetting();
		Dictionary<string, Bitmap> GetImages();
	}

	/// <summary>The trend graph of a run (time on X); a click tells the time clicked.</summary>
	public class CutGraph : UserControl
	{
		private int toolNo = -1;

		public CutGraph()
		{
			Graph = new Ralvero.Common.UI.TChartEx { Dock = DockStyle.Fill };
			Controls.Add(Graph);
			Graph.MouseClick += (_, e) => GraphClick(this, new DateTimeEventArg(DateTime.FromOADate(Graph.Axes.Bottom.CalcPosPoint(e.X))));
		}

		public event EventHandler<DateTimeEventArg> GraphClick = delegate { };

		/// <summary>The shown tool changed.</summary>
		public event EventHandler ToolNoChange = delegate { };

		public Ralvero.Common.UI.TChartEx Graph { get; }

		/// <summary>The tool the graph shows (-1: all).</summary>
		public int ToolNo
		{
			get => toolNo;
			set
			{
				toolNo = value;
				ToolNoChange(this, EventArgs.Empty);
			}
		}

		/// <summary>Shows the tool number in the graph's title.</summary>
		public void DrawToolNo() => Graph.Header.Text = toolNo < 0 ? "" : "T" + toolNo;

		/// <summary>Draws the target trend of several runs over each other.</summary>
		public void DrawMultiDataGraph(List<CutResult> results, int toolNo, Operation.Operations operations, CutResultTrendInfo trend)
		{
			Graph.Series.Clear();
			if (results == null || trend == null) return;
			foreach (var r in results)
			{
				var line = new Steema.TeeChart.Styles.Line(Graph.Chart) { Title = r.BeginDate.ToString("MM/dd HH:mm") };
				var values = r.TargetPathResult.GetTrend(trend);
				for (var i = 0; i < values.Count; i++) line.Add(i * r.TrendInterval / 1000d, values[i]);
			}
		}

		/// <summary>Draws the target-load line of the multi-run equalisation.</summary>
		public void DrawTargetLineForMultiEqualize() => Graph.Invalidate();

		/// <summary>The spans marked on the graph (the selected program blocks).</summary>
		public List<Ralvero.Common.Data.IDateTimeRange> HighLights { get; } = new List<Ralvero.Common.Data.IDateTimeRange>();

		/// <summary>The time of each point of the graph.</summary>
		public List<DateTime> GraphDateTimes { get; set; } = new List<DateTime>();

		/// <summary>The marked spans as first and last point (indexes into <see cref="GraphDateTimes"/>).</summary>
		public List<KeyValuePair<int, int>> HighlightIndexes { get; set; } = new List<KeyValuePair<int, int>>();

		private readonly List<Steema.TeeChart.Tools.ColorBand> highLightBands = new List<Steema.TeeChart.Tools.ColorBand>();

		/// <summary>Shades the marked spans (seconds from the first point, as the runs are drawn).</summary>
		public void DrawHighLight()
		{
			foreach (var band in highLightBands) Graph.Tools.Remove(band);
			highLightBands.Clear();
			if (GraphDateTimes.Count == 0) return;
			var first = GraphDateTimes[0];
			double X(int i) => (GraphDateTimes[Math.Min(Math.Max(i, 0), GraphDateTimes.Count - 1)] - first).TotalSeconds;
			foreach (var kv in HighlightIndexes)
			{
				var band = new Steema.TeeChart.Tools.ColorBand { Axis = Graph.Axes.Bottom, Start = X(kv.Key), End = X(kv.Value) };
				band.Brush.Color = System.Drawing.Color.Orange;
				band.Transparency = 75;
				highLightBands.Add(band);
				Graph.Tools.Add(band);
			}
			Graph.Invalidate();
		}

		private Steema.TeeChart.Tools.ColorLine selectLine;

		/// <summary>Marks the time (from the run's start) on the graph.</summary>
		public void Select(TimeSpan time)
		{
			if (selectLine == null)
			{
				selectLine = new Steema.TeeChart.Tools.ColorLine { Axis = Graph.Axes.Bottom };
				selectLine.Pen.Color = System.Drawing.Color.DarkOrange;
				Graph.Tools.Add(selectLine);
			}
			selectLine.Value = time.ToDblForTChart();
			Graph.Invalidate();
		}
	}

	/// <summary>Which run the cut-result search picked.</summary>
	public class CutResultSearchConfig : ConfigBase
	{
		public MachineInfo SelectedMachine { get; set; }

		/// <summary>Takes the machine too (it is kept in no file, so it does not pass through the ini).</summary>
		public override void CopyFrom(ConfigBase src)
		{
			base.CopyFrom(src);
			if (src is CutResultSearchConfig c) SelectedMachine = c.SelectedMachine;
		}

		protected override bool ReadInner(IniBase ini) => true;

		protected override bool WriteInner(IniBase ini, bool all) => true;
	}
}

namespace Ralvero.VALVARIO.KMLib.CutResults.CutPaths
{
	/// <summary>Settings of the tool-path graph.</summary>
	public class CutPathGraphConfig : ConfigBase
	{
		public bool ShowRapid { get; set; } = true;

		private IniFlow<CutPathGraphConfig> CreateFlow()
		{
			var f = new IniFlow<CutPathGraphConfig>(this);
			f.Add(x => x.ShowRapid, true);
			return f;
		}

		protected override bool ReadInner(IniBase ini) => CreateFlow().Read(ini);

		protected override bool WriteInner(IniBase ini, bool all) => CreateFlow().Write(ini, all);
	}

}
