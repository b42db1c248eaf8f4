/*
 * Draws two graphs for a cut-result window on a shared base that holds one TeeChart filling the
 * control, the sequence given by Init and the span last set through SelectedSpan. Init and
 * SelectedSpan both redraw at once. Each graph's Draw clears the chart's series and rebuilds them
 * from the sequence's selected machine. CutPathGraphs plots the PX trend against the PY trend as
 * one line. OperationGraph plots one point per trend-interval date, coloured by the operation
 * running then.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using Ralvero.VALVARIO.KMLib.Enums;
using Ralvero.VALVARIO.KMLib.Mc;
using Ralvero.VALVARIO.KMLib.Work;
using Steema.TeeChart;
using Steema.TeeChart.Styles;

namespace Ralvero.VALVARIO.KMLib.CutResults.CutPaths
{
	/// <summary>A graph of a cut-result window drawn on one chart (the parts each graph shares).</summary>
	public abstract class CutResultChartGraphBase : UserControl, ICutResultGraph
	{
		protected readonly TChart chart = new TChart { Dock = DockStyle.Fill };

		protected CutResultChartGraphBase()
		{
			chart.Legend.Visible = false;
			Controls.Add(chart);
		}

		protected CutResultSeq Seq { get; private set; }
		protected PrgSpan Span { get; private set; }

		public abstract string GraphName { get; }
		/// <summary>
		/// False only before Init supplies a sequence; SelectedMc itself returns an empty run when
		/// no machine is listed.
		/// </summary>
		public virtual bool CanVisible => Seq?.SelectedMc != null;
		public Control ToolbarControl => null;
		public List<string> ItemNames => new List<string> { GraphName };
		public string SelectedItemName { set { } }
		/// <summary>
		/// A span set before Init draws nothing, because Draw finds no sequence.
		/// </summary>
		public PrgSpan SelectedSpan { set { Span = value; Draw(); } }
		public CutResultTrendInfo TrendInfo { set { } }
		public bool CanSave => true;
		public bool CanEditSetting => false;
		public bool CanEditScale => false;

		public void Init(CutResultSeq seq, CutPathGraphConfig config)
		{
			Seq = seq;
			Draw();
		}

		public void AttachCutGraphControl(CutGraph cutGraph)
		{
		}

		public abstract void Draw();

		public void EditSetting()
		{
		}

		public Dictionary<string, Bitmap> GetImages() => new Dictionary<string, Bitmap> { { GraphName, chart.Bitmap() } };
	}

	/// <summary>The tool path of a run: the X/Y positions of the selected span (the whole run when none).</summary>
	public class CutPathGraphs : CutResultChartGraphBase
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

		public override string GraphName => App.ResStr?.Get(nameof(CutPathGraphs), 1) ?? "Tool path";

		/// <summary>
		/// The base check runs first, so Seq is not null when SelectedMc is read.
		/// </summary>
		public override bool CanVisible => base.CanVisible && Seq.SelectedMc.PathResult.Trends.ContainsKey(CutResultTrendType.PX);

		public override void Draw()
		{
			chart.Series.Clear();
			var path = Seq?.SelectedMc?.PathResult;
			if (path == null) return;
			// A span whose end is not after its start (e.g. BeginDate equal to EndDate) counts as
			// none, and the whole run is drawn.
			var span = Span != null && Span.EndDate > Span.BeginDate ? Span : null;
			var xs = span == null ? path.GetTrend(CutResultTrendType.PX) : path.GetTrend(CutResultTrendType.PX, span);
			var ys = span == null ? path.GetTrend(CutResultTrendType.PY) : path.GetTrend(CutResultTrendType.PY, span);
			var line = new Line();
			chart.Series.Add(line);
			// Points pair X and Y by index up to the shorter trend: 100 X and 98 Y values give 98
			// candidates, and any with NaN in either is skipped.
			for (var i = 0; i < Math.Min(xs.Count, ys.Count); i++)
			{
				if (float.IsNaN(xs[i]) || float.IsNaN(ys[i])) continue;
				line.Add(xs[i], ys[i]);
			}
		}
	}

	/// <summary>The operation band of a run: the machine's state (operation type) over the run's time.</summary>
	public class OperationGraph : CutResultChartGraphBase
	{
		public override string GraphName => App.ResStr?.Get(nameof(OperationGraph), 1) ?? "Operation";

		public override void Draw()
		{
			chart.Series.Clear();
			var mc = Seq?.SelectedMc;
			if (mc == null || mc.Result.IsNull) return;
			var operations = new Operation.Operations();
			operations.Read(mc.Result.Mc, mc.Result.BeginDate, mc.Result.EndDate);
			var bar = new Points { ColorEach = true };
			chart.Series.Add(bar);
			bar.XValues.DateTime = true;
			foreach (var date in mc.Result.GetDates(mc.Result.TrendInterval))
			{
				// Each date gets a point at height 1; a date with no operation takes the colour of
				// OperationType.None.
				var type = operations.GetOperation(date, mc.PathIndex)?.Type ?? OperationType.None;
				bar.Add(date, 1, type.GraphColor());
			}
		}
	}
}
