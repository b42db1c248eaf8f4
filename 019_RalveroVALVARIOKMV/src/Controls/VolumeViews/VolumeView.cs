/*
 * Shows work volumes per period as a stacked bar chart, one bar series per process name, with a
 * transparent line series that carries the X-axis text labels. Draw, Redraw and RedrawNonReset run
 * the private Draw under a cancelable progress. That Draw copies the result's config into
 * ViewData, reloads data and the path combo on full draws, clears the series, and rebuilds labels
 * and bars from ViewData.GraphValue. Mouse enter and leave events on the bars keep a list of
 * hovered series, which CreatePosStr reads to build the cursor tooltip. File and sheet output go
 * through ViewData.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using Ralvero.Common.Data;
using Ralvero.Common.UI;
using Ralvero.VALVARIO.KMLib.Controls;
using Ralvero.VALVARIO.KMLib.Work;
using Ralvero.VALVARIO.KMV.Properties;
using GalleVio.LoadViews;
using GalleVio.AzureDb;
using Steema.TeeChart.Styles;
using Steema.TeeChart;
using System.Runtime;

namespace Ralvero.VALVARIO.KMV.Controls.VolumeViews
{
	public partial class VolumeView : LoadViewBase
	{
		/// <summary>
		/// Backing field, written only through CurrentPathIndex so that ViewData keeps the same
		/// path index.
		/// </summary>
		private int _CurrentPathIndex;
		/// <summary>
		/// Invoked when the shown path changes, either by the user's choice in the combo or because
		/// RefreshData found the previous index no longer offered.
		/// </summary>
		public Action<int> SetPathIndex;

		public VolumeView()
		{
			InitializeComponent();
			// In design mode only the designer layout is built; chart setup, combo filling and
			// resource texts are skipped.
			if (Program.IsDesignMode)
				return;

			Ralvero.VALVARIO.KMLib.Controls.Gui.Init(this);

			// 作业量グラフの初期化
			graph.XAxis.Labels.Style = Steema.TeeChart.AxisLabelStyle.Text;
			graph.XAxis.Labels.Separation = 1;
			graph.XAxis.MinorTicks.Visible = false;
			graph.XAxis.Ticks.Visible = true;
			graph.XAxis.Grid.Visible = false;
			graph.XAxis.Title.Font.Size = 12;
			graph.XAxis.Labels.Font.Size = 12;
			graph.XAxis.Title.Text = "";

			graph.YAxis.Title.Font.Size = 12;
			graph.YAxis.Labels.Font.Size = 12;
			graph.YAxis.Title.Text = ResStr(1);
			graph.YAxis.Minimum = 0;
			graph.YAxis.AutomaticMaximum = true;
			graph.YAxis.MaximumOffset = 50;
			graph.YAxis.Increment = 1;

			graph.Panning.Allow = ScrollModes.Vertical;
			graph.Panning.MouseButton = System.Windows.Forms.MouseButtons.Left;
			graph.Panel.MarginRight = 10;

			graph.Legend.Color = graph.BackColor;
			graph.Legend.Visible = true;
			graph.Legend.Shadow.Width = 0;
			graph.Legend.Shadow.Height = 0;
			graph.Legend.Font.Size = 10;
			graph.Legend.ColumnWidthAuto = true;
			graph.Legend.Alignment = Steema.TeeChart.LegendAlignments.Top;
			graph.Legend.Pen.Visible = false;

			// Passed to Blend with white for every bar color in AddBarGraph.
			BreadValue = 0.3;
			// The chart calls these delegates to build the text for the cursor position and to
			// place that label box.
			graph.CreatePosStr = CreatePosStr;
			graph.CreatePosLabelLocation = CalcLabelLocation;

			MousePtSeries = null;
			// A placeholder series lets the chart render before the first Draw; Draw adds it again
			// when a full draw leaves no series.
			graph.AddDummySeries();
			graph.Refresh();
			CurrentLabels = new StringList();
			MousePtSerieses = new List<Series>();

			cboDispVolumeAggType.Items.Set((x => x.Name()), VolumeAggregateTypeMixIn.GetAll());
			cboDispVolumeAggType.SelectItem(VolumeAggregateTypeMixIn.GetAll().First());
			// Starts on the all-paths aggregate; the setter also pushes it into ViewData.
			CurrentPathIndex = LoadResult.AggregateAllPathNo;
			label2.Text = ResStr(4);    //'表示系統'

			label13.Text = ResStr(5);   //'凡例分類'
			tsmExcelOut.Text = ResStr(18);
			tsgGraphOut.Text = ResStr(19);

			graph.SetAllFontName(ControlMixIn.ForcedFontName);
		}

		/// <summary>
		/// Setting writes both the field and ViewData.CurrentPathIndex, so the data is filtered by
		/// the path the combo shows.
		/// </summary>
		private int CurrentPathIndex
		{
			get => _CurrentPathIndex;
			set
			{
				_CurrentPathIndex = value;
				ViewData.CurrentPathIndex = _CurrentPathIndex;
			}
		}

		private double BreadValue { get; }
		public StringList CurrentLabels { get; set; }
		public List<DateTime> CurrentLabelDates { get; set; } = new List<DateTime>();
		// ラベルの表示幅（最大値）
		private int LabelSize { get; set; }
		private Steema.TeeChart.Styles.Series MousePtSeries { get; set; }
		/// <summary>
		/// Series under the mouse, in the order they were entered; CreatePosStr uses the last one.
		/// </summary>
		private List<Series> MousePtSerieses { get; }

		public override ContextMenuStrip FileOutputMenu => cmsMenu;
		/// <summary>
		/// Holds the config, the aggregated values and the path indexes; Draw refreshes it before
		/// it reads GraphValue.
		/// </summary>
		private VolumeViewData ViewData { get; } = new VolumeViewData();

		#region 作業量グラフ
		// 棒グラフの追加
		private void AddBarGraph(Dictionary<DateTime, Dictionary<string, VolumeCount>> volumes)
		{
			// 棒グラフ用X座標作成
			List<double> xs = List.FromRange(0d, volumes.Count - 1d);
			// 棒ごとに処理名リストに存在する回数を数え上げ、Yにセットする
			List<string> pNames = new List<string>();
			// Names are gathered from every period, so a process that appears in only some periods
			// still gets one series.
			foreach (Dictionary<string, VolumeCount> countByName in volumes.Values)
				pNames.AddRange(countByName.Keys);
			// Sorting before Distinct fixes the order, and IndexOf in that order picks the color;
			// e.g. names {B, A, B} become [A, B], and A gets color index 0.
			pNames = pNames.OrderBy().Distinct().ToList();

			// 棒系列を処理名ごとに追加して
			foreach (string processName in pNames)
			{
				// X軸に沿って各作業量
				List<double> yValues = new List<double>();
				foreach (KeyValuePair<DateTime, Dictionary<string, VolumeCount>> kv in volumes)
				{
					// Periods without this process get 0, so every series has exactly one value
					// per X position in xs.
					yValues.Add(kv.Value.ContainsKey(processName) ? kv.Value[processName].Count : 0);
				}

				Color barColor = TChartMixIn.GetStandardBarColor(graph, pNames.IndexOf(processName))
					.Blend(Color.White, BreadValue);
				// Alpha 192 makes the stacked bars partly transparent.
				barColor = Color.FromArgb(192, barColor);
				Steema.TeeChart.Styles.Bar barSeries = graph.AddBarSeries(xs, yValues, new List<string>(), barColor);
				barSeries.Color = barColor;
				barSeries.Title = processName;
				barSeries.Dark3D = false;
				barSeries.DefaultNullValue = 0;
				barSeries.CustomBarWidth = 100;
				barSeries.ShowInLegend = true;
				barSeries.MultiBar = Steema.TeeChart.Styles.MultiBars.Stacked;
				// Tag keeps this process's VolumeCount for every period, with a new empty
				// VolumeCount where the process is absent.
				barSeries.Tag = volumes.ToDictionary(x => x.Key, x => x.Value.ValueOrDefault(processName, new VolumeCount()));

				for (int i = 0; i < xs.Count; i++)
				{
					if (yValues[i].Nearly0())
					{
						// 値0の棒（TeeChartが棒の高さ最低でも1で描画してしまうため、描画させない。）
						double piXAxisInterval = -1d;
						double piPercentSize = 0.9d;
						barSeries.DrawHiddenValue(i, ref piXAxisInterval, ref piPercentSize, 0, graph.XAxis);
					}
				}

				// Hover tracking feeds MousePtSerieses for the tooltip.
				barSeries.MouseEnter += SeriesMouseEnter;
				barSeries.MouseLeave += SeriesMouseLeave;
			}
		}

		// ラベルだけ描画するグラフ
		private void AddXLabelGraph(List<DateTime> dates)
		{
			// 折線用X座標作成
			List<double> xs = List.FromRange(0d, (double)(dates.Count - 1));
			// All Y values are 0; this series only carries the text labels, drawn transparent and
			// left out of the legend.
			List<int> yValues = new List<int>();

			// ラベル線
			StringList graphLabel = new StringList();
			foreach (DateTime date in dates)
			{
				graphLabel.Add(GetXGraphLabel(date));
				yValues.Add(0);
			}
			// Label indexes match X positions, which CreatePosStr relies on when it turns the
			// cursor X into an index.
			CurrentLabels = graphLabel;
			CurrentLabelDates = new List<DateTime>(dates);
			FastLine line = graph.AddLineSeries(xs, yValues, Color.Black);
			// The measured label width is used by UpdateAxis through AutoResizeXAxis, so labels
			// must be built before the axis is updated.
			LabelSize = graph.CalcXLabelSize(graphLabel, 50).Width;
			line.Labels = graphLabel;
			line.Color = Color.Transparent;
			line.AutoRepaint = false;
			line.Marks.Visible = false;
			line.ShowInLegend = false;
		}

		private Point CalcLabelLocation(Point pt, Size size)
		{
			// The box goes 20 px right of and below the cursor and is then pulled back inside the
			// chart; e.g. pt (1200,100), width 150, chart width 1280: X 1220 overflows by 90, so X
			// becomes 1130.
			Point newPt = pt.GetOffset(20, 20);
			// 画面外はみ出し調整
			if (newPt.X + size.Width > graph.Width)
			{
				int offset = newPt.X + size.Width - graph.Width;
				newPt = new Point(newPt.X - offset, newPt.Y);
			}
			if (newPt.Y + size.Height > graph.Height)
			{
				int offset = newPt.Y + size.Height - graph.Height;
				newPt = new Point(newPt.X, newPt.Y - offset);
			}

			return newPt;
		}

		#endregion 作業量グラフ

		private void cboDispVolumeAggType_SelectedIndexChanged(object sender, EventArgs e)
		{
			// Ignores selection changes raised before the control is created, such as the
			// SelectItem call in the constructor.
			if (!Created)
				return;

			editor.Update();
			// Redraws with the current data and axis range; only the series are rebuilt.
			RedrawNonReset();
		}

		private void cboPathNo_SelectedValueChanged(object sender, EventArgs e)
		{
			Skin.Progress(ResStr(6), () =>
			{
				CurrentPathIndex = cboPathNo.SelectedItem<int>();
				SetPathIndex?.Invoke(CurrentPathIndex);
				RedrawNonReset();
			});
		}

		// カーソル座標を表す文字列を作成
		private string CreatePosStr(Point pt)
		{
			try
			{
				var labels = new List<string>();
				List<string> contents = new List<string>();
				MousePtSeries = MousePtSerieses.LastOrDefault();
				// 縦線に最も近い値
				double round = MousePtSeries == null ? 0 : Math.Round(MousePtSeries.XScreenToValue(pt.X));
				double v = (MousePtSeries?.YValues[((double) round).ToInt()] ?? Double.NaN);
				labels.Add(ResStr(7));
				// Two-line period labels are flattened: "\n-" becomes "-" and any other line break
				// becomes a space.
				contents.Add(v.IsNaN() ? "" : CurrentLabels[((double) round).ToInt()].Replace("\n-", "-").ReplaceByRegex(@"(\r\n|\n)", " "));
				string typeStr = VolumeAggregateTypeMixIn.GraphDisplayStr(Result.Config.DispVolumeAggregateType);
				labels.Add(string.Format(ResStr(15), typeStr));
				contents.Add(MousePtSeries?.Title ?? "");       // 処理名
				labels.Add(string.Format(ResStr(16), typeStr));
				contents.Add(v.IsNaN() ? "" : $"{v}");             // 処理量

				return graph.JoinPosInfo(labels, contents);
			}
			catch (Exception e)
			{
				// Any error while building the text is reported and an empty string is returned,
				// so the chart shows no label.
				Program.SetErr(e);
				return "";
			}
		}

		#region  データ処理

		// 描画
		public override void Draw()
		{
			// A full draw reloads the data and resets the axes.
			Skin.CancelableProgress(ResStr(2), args => Draw(true, args));
		}

		// グラフ軸を指定しての描画
		private void Draw(bool resetAxis, ICancellationPending cancel)
		{
			Skin.Log("VolumeView.Draw", () =>
			{
				// The config is copied first, so RefreshData and GraphValue use the current
				// settings.
				ViewData.Config = Result.Config;
				RefreshData(resetAxis, cancel);
				GraphSeriesClear();

				// 棒グラフ描画
				Dictionary<DateTime, Dictionary<string, VolumeCount>> graphValue = ViewData.GraphValue();
				// With no periods, neither labels nor bars are added.
				if (graphValue.Count >= 1)
				{
					AddXLabelGraph(graphValue.Keys.ToList());
					AddBarGraph(graphValue);
				}
				// When all counts sum to 0, including when there are no periods, the Y maximum is
				// fixed at 1 so the axis keeps a range; otherwise it scales automatically.
				if (graphValue.Values.Sum(x => x.Values.Sum(y => y.Count)) == 0)
				{
					graph.YAxis.AutomaticMaximum = false;
					graph.Y2Axis.AutomaticMaximum = false;
					graph.YAxis.Maximum = 1;
					graph.Y2Axis.Maximum = 1;
				}
				else
				{
					graph.YAxis.AutomaticMaximum = true;
					graph.Y2Axis.AutomaticMaximum = true;
				}

				// Reserves 18 px of label height for each label row, so two-line period labels
				// fit.
				graph.XAxis.Labels.CustomSize =
					new KMLib.Operation.OperationSpan().GetGraphLabelRows(Result) * 18 /* fontsize */;
				graph.XAxis.Title.Text = KMLib.LoadAggregateTypeMixIn.Name(Result.Config.AggregateType);

				// The axis range is recomputed only on full draws; RedrawNonReset keeps the
				// current view.
				if (resetAxis)
				{
					UpdateAxis();
					if (graph.Series.Count <= 0)
						graph.AddDummySeries();
				}
				graph.Refresh();

				// Enabled only when there is more than the all-paths entry, which RefreshData adds
				// only when ViewData has more than one path.
				cboPathNo.Enabled = (cboPathNo.Items.Count > 1);
				cboPathNo.SelectItem(CurrentPathIndex);
				editor.Update(false);
			});
		}
		#endregion

		private void editor1_ConfigToCtl(object sender, EventArgs e)
		{
			cboDispVolumeAggType.Items.Set((x => x.Name()), VolumeAggregateTypeMixIn.GetAll());
			cboDispVolumeAggType.SelectItem(Result.Config.DispVolumeAggregateType);
		}

		private void editor1_CtlToConfig(object sender, EventArgs e)
		{
			Result.Config.DispVolumeAggregateType = cboDispVolumeAggType.SelectedItem<AggregateType>();
		}

		private string GetXGraphLabel(DateTime date)
		{
			// Monthly and weekly labels show the start and the period end on two lines, with the
			// end passed through ToUnder with the config's EndDate; other types show only the day,
			// plus a time part when day and night shifts are enabled.
			if (Result.Config.AggregateType == LoadAggregateType.MonthOnly)
			{
				return $"{date.ToYYMMDD(false)}\n-" +
					   $"{date.ToLastDayOfMonth().ToUnder(Result.Config.EndDate).ToYYMMDD(false)}";
			}
			else if (Result.Config.AggregateType == LoadAggregateType.EveryWeek)
			{
				return $"{date.ToYYMMDD(false)}\n-" +
					   $"{date.AddDays(6).ToUnder(Result.Config.EndDate).ToYYMMDD(false)}";
			}
			else if (Result.Config.EnableDayNightShiftTime)
			{
				return string.Format(ResStr(10), date.ToYYMMDD(false), date.ToString(ResStr(11)));
			}
			else
			{
				return $"{date.ToYYMMDD(false)}";
			}
		}

		private void graph_Resize(object sender, EventArgs e)
		{
			// The visible X range is refitted whenever the chart is resized.
			UpdateAxis();
		}

		// グラフ系列を全削除
		private void GraphSeriesClear()
		{
			graph.Series.Clear();
			MousePtSerieses.Clear();
			foreach (Series toolStripItem in graph.Series)
			{
				toolStripItem.MouseEnter -= SeriesMouseEnter;
				toolStripItem.MouseLeave -= SeriesMouseLeave;
			}
		}

		public override void Redraw()
		{
			Skin.CancelableProgress(ResStr(3), args => Draw(true, args));
		}

		public void RedrawNonReset()
		{
			Skin.CancelableProgress(ResStr(3), args => Draw(false, args));
		}

		// 表示系統ごとのグラフの値を含めたデータを更新
		private void RefreshData(bool resetAxis, ICancellationPending cancel)
		{
			// RedrawNonReset skips the data reload and the rebuilding of the path combo.
			if (!resetAxis)
				return;

			ViewData.RefreshData(Result, resetAxis, cancel);

			var pNos = ViewData.PathIndexes;
			// The all-paths entry is always first; per-path entries are added only for more than
			// one path, labelled one-based, so index 0 is shown as 1.
			var pnNameValues = new List<Nameable<int>>
			{
				new Nameable<int>(ResStr(12), LoadResult.AggregateAllPathNo)
			};
			if (pNos.Count > 1)
			{
				foreach (int no in pNos)
					pnNameValues.Add(new Nameable<int>(string.Format(ResStr(13), no + 1), no));  // {0}系統
			}
			ComboBoxMixIn.Set(cboPathNo.Items, pnNameValues);
			// When the stored index is no longer offered, the view falls back to the first entry,
			// which is always all-paths, and reports it through SetPathIndex.
			if (!pnNameValues.Any(x => x.Value.Equals(CurrentPathIndex)))
			{
				CurrentPathIndex = pnNameValues.FirstOrDefault()?.Value ?? KMLib.Work.LoadResult.AggregateAllPathNo;
				SetPathIndex?.Invoke(CurrentPathIndex);
			}
		}

		private static string ResStr(int no) =>  Program.ResStr.Get("VolumeView", no);

		public override bool ResultOutput(string fileFullPath)
		{
			// The chart's current Y-axis maximum is passed along to the output.
			return ViewData.DataOutput(fileFullPath, graph.YAxis.Maximum);
		}

		public override bool CreateResultSheet(Action<OfficeOpenXml.ExcelWorksheet> onCreatedAct)
		{
			return ViewData.CreateAggregateSheet(onCreatedAct, graph.YAxis.Maximum);
		}

		private void SeriesMouseEnter(object s, EventArgs e)
		{
			Series ser = (Series)s;
			MousePtSerieses.Add(ser);
		}

		private void SeriesMouseLeave(object s, EventArgs e)
		{
			// RemoveAll drops every copy of the series, since repeated enter events can add the
			// same one more than once.
			if (MousePtSerieses.Contains(s as Series))
				MousePtSerieses.RemoveAll(x => x.Equals(s));
		}

		private void tsgGraphOut_Click(object sender, EventArgs e)
		{
			LoadResultOutput.OutputGraphImageFile(this, pnlDbl, graph);
		}

		private void tsmExcelOut_Click(object sender, EventArgs e)
		{
			ResultFileOut();
		}

		#region イニシャライズ関連

		// TeeChartのXAxisはデータなりグラフを描画したときの軸では自由に変えられないため、細かい設定は初期化後でないと反映されない。
		private void UpdateAxis()
		{
			// グラフの左右に余白を設ける
			graph.XAxis.Minimum = -1;

			// Starts from an 11-position window, -1 to 9, which AutoResizeXAxis then fits to
			// LabelSize; the upper limit is at least ViewData.DataXLimit.
			graph.XAxis.Maximum = graph.XAxis.Minimum + 10;
			graph.XAxis.SetLimitMin(graph.XAxis.Minimum);
			graph.AutoResizeXAxis(LabelSize);
			graph.XAxis.SetLimitMax(Math.Max(ViewData.DataXLimit, graph.XAxis.Maximum));
			graph.XAxis.AdjustLimit();
		}
		#endregion

	}
}
