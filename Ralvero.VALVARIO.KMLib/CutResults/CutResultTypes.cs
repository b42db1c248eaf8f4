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
	}

	/// <summary>The runs a cut-result window shows and which of them is selected.</summary>
	public class CutResultSeq
	{
		private int selectedMcIndex;

		public event EventHandler SelectedMcChanged = delegate { };

		public List<CutResultSeqMc> Mcs { get; } = new List<CutResultSeqMc>();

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

	/// <summary>How one trend is drawn in a cut-result graph: shown, colour, scale, order.</summary>
	public class CutResultGraphDisplayItem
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
		string SelectedItemName { get; set; }
		PrgSpan SelectedSpan { get; set; }
		CutResultTrendInfo TrendInfo { get; set; }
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
	}

	/// <summary>Which run the cut-result search picked.</summary>
	public class CutResultSearchConfig : ConfigBase
	{
		public MachineInfo SelectedMachine { get; set; }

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

	/// <summary>Tells the time a graph's cursor moved to.</summary>
	public class CursorChangeEventArgs : EventArgs
	{
		public DateTime Date { get; set; }
	}

	/// <summary>The tool-path graph of a run (X/Y of the path), which can be moved to its own window.</summary>
	public class CutPathGraphs : UserControl
	{
		public event EventHandler WorkEditingModeChanged = delegate { };

		public bool IsSeparatedWindow { get; set; }
		public Form MainForm { get; set; }

		private bool isWorkEditingMode;

		public bool IsWorkEditingMode
		{
			get => isWorkEditingMode;
			set
			{
				isWorkEditingMode = value;
				WorkEditingModeChanged(this, EventArgs.Empty);
			}
		}
	}

	/// <summary>The operation (state) band of a run.</summary>
	public class OperationGraph : UserControl
	{
	}
}
