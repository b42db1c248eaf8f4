using System.Collections.Generic;
using System.Linq;
using System.Windows.Forms;
using GalleVio.SqlServerModel;
using Ralvero.Common.UI;
using Ralvero.VALVARIO.KMLib.Controls;
using Steema.TeeChart.Styles;
using Steema.TeeChart.Tools;

namespace Ralvero.VALVARIO.KMLib.CutResults
{
	/// <summary>
	/// The high-speed sampling data of a run's target path (one line per channel, time in ms from
	/// the start) with the threshold lines of a setting.
	/// </summary>
	public class HighSamplingGraphCtrl : UserControl
	{
		private readonly TChartEx graph = new TChartEx { Dock = DockStyle.Fill };
		private readonly List<ColorLine> thresholdLines = new List<ColorLine>();
		private CutResultSeq seq;
		private HighSpeedSamplingDetail detail;

		public HighSamplingGraphCtrl()
		{
			Controls.Add(graph);
			graph.Legend.Visible = true;
		}

		/// <summary>Shows the measured values only (the setting's noise filter is not applied).</summary>
		public bool IgnoreNoiseFilterValue { get; set; }

		public TChartEx Graph => graph;

		public void Init(CutResultSeq cutResultSeq)
		{
			seq = cutResultSeq;
		}

		/// <summary>Draws the channels (filtered as the last setting drawn says, unless IgnoreNoiseFilterValue).</summary>
		public void DrawGraph()
		{
			graph.Series.Clear();
			thresholdLines.Clear();
			graph.Tools.Clear();
			var data = seq?.Result.TargetPathResult.HighSamplingResult;
			if (data == null) return;
			var valid = detail?.AxisDetails.Where(x => x.CheckValid(detail.MeasDevice)).ToList();
			for (var i = 0; i < data.TrendCount; i++)
			{
				var line = new FastLine(graph.Chart) { Title = data.CutResultTrendInfos[i].NameWithUnit, Color = Gui.GetGraphColor(i) };
				var values = data.Trends[i].Select(x => (double)x).ToList();
				var axis = valid?.ElementAtOrDefault(i);
				if (IgnoreNoiseFilterValue == false && axis?.NoiseFilterEnabled == true)
				{
					values = detail.NoiseFilterType.Filter(values, detail.NoiseFilterDataLength);
				}
				for (var j = 0; j < values.Count; j++) line.Add(j * data.Info.TrendInterval, values[j]);
			}
		}

		public void RefreshGraph() => graph.Invalidate();

		/// <summary>Draws a line at the threshold of each channel of the setting whose threshold is on.</summary>
		public void DrawHighSamplingThreshold(HighSpeedSamplingDetail setting)
		{
			detail = setting;
			foreach (var line in thresholdLines) graph.Tools.Remove(line);
			thresholdLines.Clear();
			if (setting == null) return;
			var valid = setting.AxisDetails.Where(x => x.CheckValid(setting.MeasDevice)).ToList();
			for (var i = 0; i < valid.Count; i++)
			{
				if (valid[i].IsEnabledThreshold == false) continue;
				var line = new ColorLine(graph.Chart) { Axis = graph.Axes.Left, Value = valid[i].Threshold, AllowDrag = false };
				line.Pen.Color = Gui.GetGraphColor(i);
				thresholdLines.Add(line);
			}
			graph.Invalidate();
		}
	}
}
