/*
 * A WinForms user control that shows FFT power values as a 3D surface in a TeeChart rendered
 * through OpenGL, with frequency on X, power on Y and time on Z. Draw only sets a request flag and
 * invalidates the control, and the Paint handler then rebuilds the surface from FftValues over
 * Range or a configured time window. It thins the time rows, filters frequencies, clamps power,
 * sets the three axes and starts OpenGL. OpenGL is stopped when the control hides, the parent form
 * deactivates or a bitmap is captured, and it is restarted on activation, on resize while active,
 * and after capture. RefreshDesign keeps the chart square and centred and picks its zoom from a
 * table keyed by side length.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using Ralvero.Common.Data;
using Ralvero.Common.UI;
using Ralvero.VALVARIO.KMLib.Enums;
using Ralvero.VALVARIO.KMLib.Work;
using Steema.TeeChart;
using Steema.TeeChart.Drawing;
using Steema.TeeChart.Drawing.GL;
using Steema.TeeChart.Styles;
using Steema.TeeChart.Tools;

namespace Ralvero.VALVARIO.KMV
{
	//解析周波数データ3D表示
	public class CutAcc3DGraph : UserControl, ICutAccGraph
	{
		/// <summary>
		/// Looks up a resource string by this class's name and the given number.
		/// </summary>
		static string ResStr(int no) => Program.ResStr.Get(nameof(CutAcc3DGraph), no);

		public Ralvero.Common.Data.IDateTimeRange Range { get; set; } = null;
		public double CurTime { get; set; } = 0;
		public CutResultTrendType AccAxisType { get; set; }
		public string GraphName { get; set; }
		public CutAccValues AccValues { get; set; }
		public CutFftValues FftValues { get; set; }
		private Ralvero.VALVARIO.KMLib.CutResults.CutResultSeq Seq { get; set; } = new Ralvero.VALVARIO.KMLib.CutResults.CutResultSeq();

		/// <summary>
		/// Draw sets this and Paint clears it, so ordinary repaints return early and the surface is
		/// rebuilt only once per Draw request.
		/// </summary>
		private bool _RedrawReq = false;

		//Y方向描画数上限(22/8/4機能追加)
		private const int GraphTimePtMax = 50;

		private IContainer components = null;
		private TChartEx graph;
		private TeeOpenGL teeOpenGL;

		public CutAcc3DGraph()
		{
			InitializeComponent();
			// In the designer the runtime setup is skipped, so the control keeps only what
			// InitializeComponent configured.
			if (Program.IsDesignMode) return;

			KMLib.Controls.Gui.Init(this);
			Range = new DateTimeRange();

			//各軸のフォントサイズ調整(2022/11/09機能追加)
			var fSize = 20f / ControlMixIn.ForcedFontSizeRate;
			// fSize is 20 divided by ForcedFontSizeRate, so a rate of 2 gives 10. Automatic is
			// turned off on every axis so that the minimum and maximum values set in Paint decide
			// the ranges.
			graph.Init3D();
			graph.XAxis.Automatic = false;
			graph.XAxis.Labels.Angle = 90;
			graph.XAxis.Labels.Font.SizeFloat = fSize;
			graph.XAxis.Title.Font.SizeFloat = fSize;
			graph.YAxis.Automatic = false;
			graph.YAxis.Labels.Angle = 90;
			graph.YAxis.Labels.Font.SizeFloat = fSize;
			graph.YAxis.Title.Font.SizeFloat = fSize;
			graph.ZAxis.Automatic = false;
			graph.ZAxis.Visible = true;
			graph.ZAxis.Labels.Angle = 30;
			graph.ZAxis.Labels.Font.SizeFloat = fSize;
			graph.ZAxis.Title.Angle = 180;
			graph.ZAxis.Title.Font.SizeFloat = fSize;


			graph.Aspect.Chart3DPercent = 150; //全体にかかわる配置なので果たして聞いてるのか不明
			graph.Aspect.Orthogonal = true;
			graph.Aspect.SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.HighSpeed;
			// These panel settings run after InitializeComponent, so they override its transparent
			// panel and its 6/20/12 pixel margins.
			graph.Panel.Transparent = false;
			graph.Panel.MarginBottom = 16;
			graph.Panel.MarginTop = 16;
			graph.Panel.MarginLeft = 0;
			graph.Panel.MarginRight = 0;
			graph.Aspect.ClipPoints = true;

			//OpenGLライト(ワイヤーフレームのハードウェアレンダリングライティングを無効にする2022/3/24)
			teeOpenGL.Light0.Visible = false;
			teeOpenGL.Light1.Visible = false;
			teeOpenGL.Light2.Visible = false;
			graph.Refresh();
		}

		public void Init(KMLib.CutResults.CutResultSeq seq) =>
			Seq = seq;

		//OpenGL描画設定(20/10/22追加、20/11/9追加)
		public void Draw()
		{
			//フラグをtrueにしてPaint定義の処理を行っている(20/11/25機能追加)
			_RedrawReq = true;
			// Invalidate only schedules Paint, and the rebuild happens there on the UI thread.
			Invalidate();
		}
		//OpenGLで解析データ表示用のTChartの設定(20/10/22追加)
		private void StartOpenGL()
		{
			// An active OpenGL tool is stopped first, so it is always reattached to the chart from
			// a stopped state. The graph is shown only after activation.
			if (teeOpenGL.Active)
			{
				StopOpenGL();
			}
			teeOpenGL.Chart = graph;
			teeOpenGL.Active = true;
			graph.Visible = true;
		}

		private void StopOpenGL()
		{
			// The graph is hidden before OpenGL is released and the chart is detached.
			graph.Visible = false; //システムフリーズ対応(20/10/27)
			teeOpenGL.Active = false;
			teeOpenGL.Chart = null;
		}

		public Bitmap CreateBitmap()
		{
			// The capture runs with OpenGL stopped. The finally block restarts OpenGL even if the
			// capture throws, and it does so even when OpenGL was not active before the call.
			try
			{
				StopOpenGL();
				return KMLib.Controls.TChartExMixIn.CreateBitmapForPrint(graph, 2, 1);
			}
			finally
			{
				StartOpenGL();
			}
		}

		//オリジナル色パレット(20/10/22追加)
		public void SetColorPallette(Surface surface)
		{
			surface.UseColorRange = true;
			surface.EndColor = Color.Blue;
			surface.MidColor = Color.Yellow;
			surface.StartColor = Color.Red;
		}

		//3DグラフのX軸を時・分・秒・ミリ秒に分解する(20/11/9改造)
		private void SplitTimeElementFromDouble(double raw, out int hour, out int min, out int sec, out int msec)
		{
			// Reads raw as an hhmmss.fff number. For example, 13045.5 gives hour 1, min 30, sec 45
			// and msec 500. A minute or second above 60 throws, 60 itself passes, and the hour has
			// no limit.
			hour = (int)(raw / 10000);
			min = (int)((raw / 100) % 100);
			sec = (int)(raw % 100);
			msec = (int)((raw % 1) * 1000);
			if ((min > 60) | (sec > 60)) throw new ArgumentException(ResStr(1));
		}

		private void CutAcc3DGraph_Paint(object sender, PaintEventArgs e)
		{
			if (Program.IsDesignMode) return;

			//フラグがfalseなら以下の処理を行わない
			if (!_RedrawReq) return;
			// The flag is cleared before any work. RefreshDesign runs before the axis-type and
			// Range checks, so the layout is updated even when nothing is plotted.
			_RedrawReq = false;
			RefreshDesign();
			if (!AccAxisType.IsAccFft()) return;
			if (Range == null) return;


			graph.Series.Clear();
			// Old series are already cleared, so when there is no data for this axis type the
			// graph is simply hidden.
			graph.Visible = FftValues.Enabled(AccAxisType); //データがあるときのみ表示を行う(21/7/5)
			if (!graph.Visible) return;

			var cs = new Surface
			{ //表面グラフ処理
				Pen = { Visible = false },
				XValues = { DataMember = "X", DateTime = false },
				YValues = { DataMember = "Y", DateTime = false },
				ZValues = { DataMember = "Z", DateTime = true },
				SmoothPalette = true
			};
			SetColorPallette(cs);

			//3次元グラフ表示
			List<TimeSpan> times;
			List<List<float>> fft;
			var range = new DateTimeRange { BeginDate = this.Range.BeginDate, EndDate = this.Range.EndDate };
			// config[0] drives the frequency (X) axis, config[1] the power (Y) axis and config[2]
			// the time (Z) axis.
			var config = Program.EditedConfig.CutResultGraphFftConfig.Get3dConfigItems();

			//縦軸関連処理[Z方向]
			if (!config[2].IsAutoScale)
			{
				// A fixed time axis treats its Minimum and Maximum as hhmmss offsets from the
				// result's BeginDate. Otherwise the window is a copy of Range.
				var axisConfig = config[2];
				SplitTimeElementFromDouble(axisConfig.Minimum, out int hour, out int min, out int sec, out int msec);
				range.BeginDate = FftValues.Result.BeginDate
					.AddHours(hour).AddMinutes(min)
					.AddSeconds(sec).AddMilliseconds(msec);
				SplitTimeElementFromDouble(axisConfig.Maximum, out hour, out min, out sec, out msec);
				range.EndDate = FftValues.Result.BeginDate
					.AddHours(hour).AddMinutes(min)
					.AddSeconds(sec).AddMilliseconds(msec);
			}
			FftValues.GetValuesFromRange(AccAxisType, range, out times, out fft);

			var freqs = FftValues.Freqs[AccAxisType];
			// Only every fftStep-th time row is drawn. With 120 rows the step is 2, so rows 0, 2,
			// 4 and so on are used. With 60 rows, or with none, the step is 1 and every row is
			// kept.
			int fftStep = Math.Max(1, fft.Count / GraphTimePtMax);
			var dispTimeIndexes = Ralvero.Common.Data.IListMixIn.Indexes(fft).Where(i => i % fftStep == 0).ToList();
			// With auto scale every frequency bin is used. Otherwise only bins whose frequency
			// lies within the configured range are kept.
			var dispFreqIndexes = Ralvero.Common.Data.IListMixIn.Indexes(freqs)
				.Where(i => config[0].IsAutoScale || ((float)freqs[i]).IsBetween(config[0].Minimum.ToFloat(), config[0].Maximum.ToFloat())).ToList();
			float wFreq;
			List<double> use1DFreqs = new List<double>();
			List<double> use3DFreqs = new List<double>();
			List<double> use2DTimes = new List<double>();
			// The loops are frequency-outer and time-inner, so the points are grouped by
			// frequency. Each point holds the frequency, the level and the time converted for
			// TChart.
			for (int iInFreq = 0; iInFreq < dispFreqIndexes.Count; iInFreq++)
			{
				for (int iInTime = 0; iInTime < dispTimeIndexes.Count; iInTime++)
				{
					wFreq = freqs[dispFreqIndexes[iInFreq]];
					// Frequencies outside a fixed frequency range are already excluded from
					// dispFreqIndexes, so the point count matches NumXValues times NumZValues.
					if (!config[0].IsAutoScale && !wFreq.IsBetween(config[0].Minimum.ToFloat(), config[0].Maximum.ToFloat())) continue;
					float wLevel = fft[dispTimeIndexes[iInTime]][dispFreqIndexes[iInFreq]];
					// On a fixed power axis each level is clamped to the configured Minimum and
					// Maximum.
					if (!config[1].IsAutoScale)
					{
						if (wLevel.CompareTo(config[1].Minimum.ToFloat()) < 0) wLevel = config[1].Minimum.ToFloat();
						if (wLevel.CompareTo(config[1].Maximum.ToFloat()) > 0) wLevel = config[1].Maximum.ToFloat();
					}
					use1DFreqs.Add(freqs[dispFreqIndexes[iInFreq]]);
					use3DFreqs.Add(wLevel);
					use2DTimes.Add(times[dispTimeIndexes[iInTime]].ToDblForTChart());
				}
			}

			cs.IrregularGrid = true;
			// IrregularGrid is set, and the grid size is time rows by frequency bins. This product
			// must equal the number of points added.
			cs.NumXValues = dispTimeIndexes.Count;
			cs.NumZValues = dispFreqIndexes.Count;
			cs.Add(use1DFreqs.ToArray(), use3DFreqs.ToArray(), use2DTimes.ToArray());

			//3Dグラフ関連処理(フィルタリングをYの最大値と最小値から実装_2020/09/24修正)[Y方向]
			var unit = (cs.YValues.Maximum - cs.YValues.Minimum) / 1000;
			cs.ColorRange(cs.YValues, cs.YValues.Minimum, unit, Color.White);
			graph.Series.Add(cs);

			//縦軸設定処理(X)
			graph.XAxis.Title.Text = "Frequency[Hz]";
			if (!config[0].IsAutoScale)
			{
				var axisConfig = config[0];
				graph.XAxis.Minimum = axisConfig.Minimum;
				graph.XAxis.Maximum = axisConfig.Maximum;
			}
			else
			{
				// With auto scale the X range runs from the first to the last frequency, which
				// assumes the list is ascending. An empty list gives 0 for both ends.
				graph.XAxis.Minimum = freqs.FirstOrDefault();
				graph.XAxis.Maximum = freqs.LastOrDefault();
			}

			//縦軸設定処理(Y)
			graph.YAxis.Title.Text = "Power[(m/s^2)^2]";
			// The logarithmic power axis setting is read from the configuration on every rebuild.
			graph.YAxis.Logarithmic = Program.EditedConfig.CutResultGraphFftConfig.IsPowerAxisLogarithmic;
			if (!config[1].IsAutoScale)
			{
				var axisConfig = config[1];
				graph.YAxis.AutomaticMinimum = false;
				graph.YAxis.AutomaticMaximum = false;
				graph.YAxis.Minimum = axisConfig.Minimum;
				graph.YAxis.Maximum = axisConfig.Maximum;
			}
			else
			{
				graph.YAxis.AutomaticMinimum = true;
				graph.YAxis.AutomaticMaximum = true;
				if (graph.YAxis.Logarithmic)
					graph.YAxis.AdjustMax(0.05, 0.00001, 0.01, false);
				else
					graph.YAxis.AdjustMax(0.05, 0, 0.001, false);
			}

			//縦軸設定処理(Z)
			graph.ZAxis.Title.Text = "Time";
			// The Z range runs from the first to the last selected time, and empty data gives
			// TimeSpan zero. Interval is read as milliseconds for the tick step.
			graph.ZAxis.Minimum = times.FirstOrDefault().ToDblForTChart();
			graph.ZAxis.Maximum = times.LastOrDefault().ToDblForTChart();
			graph.ZAxis.Labels.DateTimeFormat = "HH:mm:ss.f";
			graph.ZAxis.Increment = TimeSpan.FromMilliseconds(FftValues.Interval).ToDblForTChart();

			//TChartデータが無い場合のダミー作成(表示が出来ない為に空のままならダミーを渡す)
			if (graph.Series.IsNullOrEmpty())
				graph.AddDummy3DSeries();
			// OpenGL is activated only after the series and axes are set.
			StartOpenGL();
			graph.Refresh(); //21/4/27修正
		}

		private void CutAcc3DGraph_Load(object sender, EventArgs e)
		{
			if (Program.IsDesignMode) return;

			//親フォームがアクティブ時のみOpenGL描画を行わせる(21/1/6機能追加)
			ParentForm.Activated += new EventHandler(ParentForm_Activated);
			// ParentForm must already exist when Load fires. Deactivate stops OpenGL, Activated
			// restarts it, and Closed removes all three handlers.
			ParentForm.Deactivate += new EventHandler(ParentForm_Deactivate);
			ParentForm.Closed += new EventHandler(ParentForm_Closed);
		}

		private void ParentForm_Activated(object sender, EventArgs e)
		{
			if (Program.IsDesignMode) return;

			StartOpenGL();
		}

		private void ParentForm_Closed(object sender, EventArgs e)
		{
			if (Program.IsDesignMode) return;

			ParentForm.Activated -= ParentForm_Activated;
			ParentForm.Deactivate -= ParentForm_Deactivate;
			ParentForm.Closed -= ParentForm_Closed;
		}

		private void ParentForm_Deactivate(object sender, EventArgs e)
		{
			// Unlike the other handlers, this one has no design-mode check.
			StopOpenGL();
		}

		private void CutAcc3DGraph_Resize(object sender, System.EventArgs e)
		{
			RefreshDesign();
			// A restart applies the new bounds only when OpenGL was active. An inactive chart
			// stays stopped.
			if (teeOpenGL.Active)
			{
				StopOpenGL();
				StartOpenGL();
			}
		}


		//縦横比処理(20/8/11高さを優先修正)
		private void RefreshDesign()
		{
			// The chart is a square whose side is the smaller of width and height, centred in the
			// control. A 471x262 control gives a side of 262 placed at x 104, y 0.
			int wSize = this.Width;
			if (this.Width > this.Height)
			{
				wSize = this.Height;
			}
			graph.Bounds = new Rectangle((this.Width - wSize) / 2, (this.Height - wSize) / 2, wSize, wSize);
			var data1 = new List<double>();
			var data2 = new List<double>();
			data1.Add(155); data2.Add(150);
			data1.Add(220); data2.Add(110);
			data1.Add(347); data2.Add(070);
			data1.Add(442); data2.Add(054);
			data1.Add(538); data2.Add(043);
			data1.Add(618); data2.Add(037);
			data1.Add(713); data2.Add(032);
			data1.Add(782); data2.Add(029);
			data1.Add(839); data2.Add(027);
			data1.Add(896); data2.Add(025);
			// data1 holds side lengths and data2 holds zoom values that fall as the size grows. A
			// side of 262 lies between the entries 220 and 347, whose zoom values are 110 and 70.
			graph.Aspect.Zoom = Interpolation.Find(data1, data2, (double)wSize).ToInt();
		}

		private void CutAcc3DGraph_VisibleChanged(object sender, EventArgs e)
		{
			// Only hiding stops OpenGL. Showing the control again does not restart it, which is
			// left to Activated, Paint, Resize or CreateBitmap.
			if (Visible) return;
			StopOpenGL();
		}

		protected override void Dispose(bool disposing)
		{
			if (disposing && (components != null))
			{
				components.Dispose();
			}
			base.Dispose(disposing);
		}

		/// <summary>
		/// Designer-style setup. The chart starts with View3D off until the constructor calls
		/// Init3D. The Load, VisibleChanged, Paint and Resize handlers are wired at the end.
		/// </summary>
		private void InitializeComponent()
		{
			graph = new TChartEx();
			teeOpenGL = new TeeOpenGL();
			this.SuspendLayout();
			// 
			// graph
			// 
			graph.Aspect.View3D = false;
			graph.Axes.Bottom.Automatic = false;
			graph.Axes.Bottom.AutomaticMaximum = false;
			graph.Axes.Bottom.AutomaticMinimum = false;
			graph.Axes.Bottom.AxisPen.Width = 1;
			graph.Axes.Bottom.Labels.Bevel.ColorOne = Color.FromArgb(255, 255, 255);
			graph.Axes.Bottom.Labels.Bevel.ColorTwo = Color.FromArgb(128, 128, 128);
			graph.Axes.Bottom.Labels.Bevel.StringColorOne = "FFFFFFFF";
			graph.Axes.Bottom.Labels.Bevel.StringColorTwo = "FF808080";
			graph.Axes.Bottom.Labels.Font.Name = "||ＭＳ Ｐゴシック||";
			graph.Axes.Bottom.Labels.Font.Size = 9;
			graph.Axes.Bottom.Labels.Font.SizeFloat = 9F;
			graph.Axes.Bottom.Labels.Separation = 1;
			graph.Axes.Bottom.Labels.ValueFormat = "0.#####;;0";
			graph.Axes.Bottom.Maximum = 100D;
			graph.Axes.Bottom.MaximumOffset = 1;
			graph.Axes.Bottom.Minimum = 0D;
			graph.Axes.Bottom.MinimumOffset = 1;
			graph.Axes.Bottom.MinorTicks.Color = Color.Black;
			graph.Axes.Bottom.MinorTicks.Length = 1;
			graph.Axes.Bottom.PositionUnits = PositionUnits.Pixels;
			graph.Axes.Bottom.Ticks.Color = Color.Black;
			graph.Axes.Bottom.Ticks.Length = 3;
			graph.Axes.Bottom.Title.Bevel.ColorOne = Color.FromArgb(255, 255, 255);
			graph.Axes.Bottom.Title.Bevel.ColorTwo = Color.FromArgb(128, 128, 128);
			graph.Axes.Bottom.Title.Bevel.StringColorOne = "FFFFFFFF";
			graph.Axes.Bottom.Title.Bevel.StringColorTwo = "FF808080";
			graph.Axes.Bottom.Title.Font.Name = "||ＭＳ Ｐゴシック||";
			graph.Axes.Bottom.Title.Font.Size = 9;
			graph.Axes.Bottom.Title.Font.SizeFloat = 9F;
			graph.Axes.Depth.Automatic = false;
			graph.Axes.Depth.AutomaticMaximum = false;
			graph.Axes.Depth.AutomaticMinimum = false;
			graph.Axes.Depth.AxisPen.Width = 1;
			graph.Axes.Depth.Labels.Bevel.ColorOne = Color.FromArgb(255, 255, 255);
			graph.Axes.Depth.Labels.Bevel.ColorTwo = Color.FromArgb(128, 128, 128);
			graph.Axes.Depth.Labels.Bevel.StringColorOne = "FFFFFFFF";
			graph.Axes.Depth.Labels.Bevel.StringColorTwo = "FF808080";
			graph.Axes.Depth.Labels.Font.Name = "||ＭＳ Ｐゴシック||";
			graph.Axes.Depth.Labels.Font.Size = 9;
			graph.Axes.Depth.Labels.Font.SizeFloat = 9F;
			graph.Axes.Depth.Labels.Separation = 1;
			graph.Axes.Depth.Labels.ValueFormat = "0.#####;;0";
			graph.Axes.Depth.LabelsAsSeriesTitles = true;
			graph.Axes.Depth.Maximum = 100D;
			graph.Axes.Depth.MaximumOffset = 1;
			graph.Axes.Depth.Minimum = 0D;
			graph.Axes.Depth.MinimumOffset = 1;
			graph.Axes.Depth.MinorTicks.Color = Color.Black;
			graph.Axes.Depth.MinorTicks.Length = 1;
			graph.Axes.Depth.PositionUnits = PositionUnits.Pixels;
			graph.Axes.Depth.RelativePosition = 1D;
			graph.Axes.Depth.Ticks.Color = Color.Black;
			graph.Axes.Depth.Ticks.Length = 3;
			graph.Axes.Depth.Title.Bevel.ColorOne = Color.FromArgb(255, 255, 255);
			graph.Axes.Depth.Title.Bevel.ColorTwo = Color.FromArgb(128, 128, 128);
			graph.Axes.Depth.Title.Bevel.StringColorOne = "FFFFFFFF";
			graph.Axes.Depth.Title.Bevel.StringColorTwo = "FF808080";
			graph.Axes.Depth.Title.Font.Name = "||ＭＳ Ｐゴシック||";
			graph.Axes.Depth.Title.Font.Size = 9;
			graph.Axes.Depth.Title.Font.SizeFloat = 9F;
			graph.Axes.DepthTop.Automatic = false;
			graph.Axes.DepthTop.AutomaticMaximum = false;
			graph.Axes.DepthTop.AutomaticMinimum = false;
			graph.Axes.DepthTop.AxisPen.Width = 1;
			graph.Axes.DepthTop.Labels.Bevel.ColorOne = Color.FromArgb(255, 255, 255);
			graph.Axes.DepthTop.Labels.Bevel.ColorTwo = Color.FromArgb(128, 128, 128);
			graph.Axes.DepthTop.Labels.Bevel.StringColorOne = "FFFFFFFF";
			graph.Axes.DepthTop.Labels.Bevel.StringColorTwo = "FF808080";
			graph.Axes.DepthTop.Labels.Font.Name = "||ＭＳ Ｐゴシック||";
			graph.Axes.DepthTop.Labels.Font.Size = 9;
			graph.Axes.DepthTop.Labels.Font.SizeFloat = 9F;
			graph.Axes.DepthTop.Labels.Separation = 1;
			graph.Axes.DepthTop.Labels.ValueFormat = "0.#####;;0";
			graph.Axes.DepthTop.LabelsAsSeriesTitles = true;
			graph.Axes.DepthTop.Maximum = 100D;
			graph.Axes.DepthTop.MaximumOffset = 1;
			graph.Axes.DepthTop.Minimum = 0D;
			graph.Axes.DepthTop.MinimumOffset = 1;
			graph.Axes.DepthTop.MinorTicks.Color = Color.Black;
			graph.Axes.DepthTop.MinorTicks.Length = 1;
			graph.Axes.DepthTop.PositionUnits = PositionUnits.Pixels;
			graph.Axes.DepthTop.Ticks.Color = Color.Black;
			graph.Axes.DepthTop.Ticks.Length = 3;
			graph.Axes.DepthTop.Title.Bevel.ColorOne = Color.FromArgb(255, 255, 255);
			graph.Axes.DepthTop.Title.Bevel.ColorTwo = Color.FromArgb(128, 128, 128);
			graph.Axes.DepthTop.Title.Bevel.StringColorOne = "FFFFFFFF";
			graph.Axes.DepthTop.Title.Bevel.StringColorTwo = "FF808080";
			graph.Axes.DepthTop.Title.Font.Name = "||ＭＳ Ｐゴシック||";
			graph.Axes.DepthTop.Title.Font.Size = 9;
			graph.Axes.DepthTop.Title.Font.SizeFloat = 9F;
			graph.Axes.Left.Automatic = false;
			graph.Axes.Left.AutomaticMaximum = false;
			graph.Axes.Left.AutomaticMinimum = false;
			graph.Axes.Left.AxisPen.Width = 1;
			graph.Axes.Left.Labels.Bevel.ColorOne = Color.FromArgb(255, 255, 255);
			graph.Axes.Left.Labels.Bevel.ColorTwo = Color.FromArgb(128, 128, 128);
			graph.Axes.Left.Labels.Bevel.StringColorOne = "FFFFFFFF";
			graph.Axes.Left.Labels.Bevel.StringColorTwo = "FF808080";
			graph.Axes.Left.Labels.Font.Name = "||ＭＳ Ｐゴシック||";
			graph.Axes.Left.Labels.Font.Size = 9;
			graph.Axes.Left.Labels.Font.SizeFloat = 9F;
			graph.Axes.Left.Labels.Separation = 1;
			graph.Axes.Left.Labels.ValueFormat = "0.#####;;0";
			graph.Axes.Left.Maximum = 100D;
			graph.Axes.Left.MaximumOffset = 1;
			graph.Axes.Left.Minimum = 0D;
			graph.Axes.Left.MinimumOffset = 1;
			graph.Axes.Left.MinorTicks.Color = Color.Black;
			graph.Axes.Left.MinorTicks.Length = 1;
			graph.Axes.Left.PositionUnits = PositionUnits.Pixels;
			graph.Axes.Left.Ticks.Color = Color.Black;
			graph.Axes.Left.Ticks.Length = 3;
			graph.Axes.Left.Title.Bevel.ColorOne = Color.FromArgb(255, 255, 255);
			graph.Axes.Left.Title.Bevel.ColorTwo = Color.FromArgb(128, 128, 128);
			graph.Axes.Left.Title.Bevel.StringColorOne = "FFFFFFFF";
			graph.Axes.Left.Title.Bevel.StringColorTwo = "FF808080";
			graph.Axes.Left.Title.Font.Name = "||ＭＳ Ｐゴシック||";
			graph.Axes.Left.Title.Font.Size = 9;
			graph.Axes.Left.Title.Font.SizeFloat = 9F;
			graph.Axes.Right.Automatic = false;
			graph.Axes.Right.AutomaticMaximum = false;
			graph.Axes.Right.AutomaticMinimum = false;
			graph.Axes.Right.AxisPen.Width = 1;
			graph.Axes.Right.Labels.Bevel.ColorOne = Color.FromArgb(255, 255, 255);
			graph.Axes.Right.Labels.Bevel.ColorTwo = Color.FromArgb(128, 128, 128);
			graph.Axes.Right.Labels.Bevel.StringColorOne = "FFFFFFFF";
			graph.Axes.Right.Labels.Bevel.StringColorTwo = "FF808080";
			graph.Axes.Right.Labels.Font.Name = "||ＭＳ Ｐゴシック||";
			graph.Axes.Right.Labels.Font.Size = 9;
			graph.Axes.Right.Labels.Font.SizeFloat = 9F;
			graph.Axes.Right.Labels.Separation = 1;
			graph.Axes.Right.Labels.ValueFormat = "0.#####;;0";
			graph.Axes.Right.Maximum = 100D;
			graph.Axes.Right.MaximumOffset = 1;
			graph.Axes.Right.Minimum = 0D;
			graph.Axes.Right.MinimumOffset = 1;
			graph.Axes.Right.MinorTicks.Color = Color.Black;
			graph.Axes.Right.MinorTicks.Length = 1;
			graph.Axes.Right.PositionUnits = PositionUnits.Pixels;
			graph.Axes.Right.RelativePosition = 1D;
			graph.Axes.Right.Ticks.Color = Color.Black;
			graph.Axes.Right.Ticks.Length = 3;
			graph.Axes.Right.Title.Bevel.ColorOne = Color.FromArgb(255, 255, 255);
			graph.Axes.Right.Title.Bevel.ColorTwo = Color.FromArgb(128, 128, 128);
			graph.Axes.Right.Title.Bevel.StringColorOne = "FFFFFFFF";
			graph.Axes.Right.Title.Bevel.StringColorTwo = "FF808080";
			graph.Axes.Right.Title.Font.Name = "||ＭＳ Ｐゴシック||";
			graph.Axes.Right.Title.Font.Size = 9;
			graph.Axes.Right.Title.Font.SizeFloat = 9F;
			graph.Axes.Right.Visible = false;
			graph.Axes.Top.Automatic = false;
			graph.Axes.Top.AutomaticMaximum = false;
			graph.Axes.Top.AutomaticMinimum = false;
			graph.Axes.Top.AxisPen.Width = 1;
			graph.Axes.Top.Labels.Bevel.ColorOne = Color.FromArgb(255, 255, 255);
			graph.Axes.Top.Labels.Bevel.ColorTwo = Color.FromArgb(128, 128, 128);
			graph.Axes.Top.Labels.Bevel.StringColorOne = "FFFFFFFF";
			graph.Axes.Top.Labels.Bevel.StringColorTwo = "FF808080";
			graph.Axes.Top.Labels.Font.Name = "||ＭＳ Ｐゴシック||";
			graph.Axes.Top.Labels.Font.Size = 9;
			graph.Axes.Top.Labels.Font.SizeFloat = 9F;
			graph.Axes.Top.Labels.Separation = 1;
			graph.Axes.Top.Labels.ValueFormat = "0.#####;;0";
			graph.Axes.Top.Maximum = 100D;
			graph.Axes.Top.MaximumOffset = 1;
			graph.Axes.Top.Minimum = 0D;
			graph.Axes.Top.MinimumOffset = 1;
			graph.Axes.Top.MinorTicks.Color = Color.Black;
			graph.Axes.Top.MinorTicks.Length = 1;
			graph.Axes.Top.PositionUnits = PositionUnits.Pixels;
			graph.Axes.Top.RelativePosition = 1D;
			graph.Axes.Top.Ticks.Color = Color.Black;
			graph.Axes.Top.Ticks.Length = 3;
			graph.Axes.Top.Title.Bevel.ColorOne = Color.FromArgb(255, 255, 255);
			graph.Axes.Top.Title.Bevel.ColorTwo = Color.FromArgb(128, 128, 128);
			graph.Axes.Top.Title.Bevel.StringColorOne = "FFFFFFFF";
			graph.Axes.Top.Title.Bevel.StringColorTwo = "FF808080";
			graph.Axes.Top.Title.Font.Name = "||ＭＳ Ｐゴシック||";
			graph.Axes.Top.Title.Font.Size = 9;
			graph.Axes.Top.Title.Font.SizeFloat = 9F;
			graph.Axes.Top.Visible = false;
			graph.BackColor = Color.Transparent;
			graph.BufferStyle = BufferStyle.DoubleBuffer;
			graph.CanMovePosLabelToHorizon = false;
			graph.Dock = DockStyle.Fill;
			graph.Footer.Bevel.ColorOne = Color.FromArgb(255, 255, 255);
			graph.Footer.Bevel.ColorTwo = Color.FromArgb(128, 128, 128);
			graph.Footer.Bevel.StringColorOne = "FFFFFFFF";
			graph.Footer.Bevel.StringColorTwo = "FF808080";
			graph.Footer.Font.Name = "||ＭＳ Ｐゴシック||";
			graph.Header.Bevel.ColorOne = Color.FromArgb(255, 255, 255);
			graph.Header.Bevel.ColorTwo = Color.FromArgb(128, 128, 128);
			graph.Header.Bevel.StringColorOne = "FFFFFFFF";
			graph.Header.Bevel.StringColorTwo = "FF808080";
			graph.Header.Font.Brush.Color = Color.Black;
			graph.Header.Font.Name = "||ＭＳ Ｐゴシック||";
			graph.Header.Lines = new string[0];
			graph.Header.Visible = false;
			graph.Legend.Bevel.ColorOne = Color.FromArgb(255, 255, 255);
			graph.Legend.Bevel.ColorTwo = Color.FromArgb(128, 128, 128);
			graph.Legend.Bevel.StringColorOne = "FFFFFFFF";
			graph.Legend.Bevel.StringColorTwo = "FF808080";
			graph.Legend.Font.Name = "||ＭＳ Ｐゴシック||";
			graph.Legend.LegendStyle = LegendStyles.Series;
			graph.Legend.Title.Bevel.ColorOne = Color.FromArgb(255, 255, 255);
			graph.Legend.Title.Bevel.ColorTwo = Color.FromArgb(128, 128, 128);
			graph.Legend.Title.Bevel.StringColorOne = "FFFFFFFF";
			graph.Legend.Title.Bevel.StringColorTwo = "FF808080";
			graph.Legend.Title.Font.Name = "||ＭＳ Ｐゴシック||";
			graph.Legend.Visible = false;
			graph.Location = new Point(0, 0);
			graph.Name = "graph";
			graph.Panel.Bevel.ColorOne = Color.FromArgb(255, 255, 255);
			graph.Panel.Bevel.ColorTwo = Color.FromArgb(128, 128, 128);
			graph.Panel.Bevel.Outer = BevelStyles.None;
			graph.Panel.Bevel.StringColorOne = "FFFFFFFF";
			graph.Panel.Bevel.StringColorTwo = "FF808080";
			graph.Panel.Brush.Color = Color.Empty;
			graph.Panel.Brush.Gradient.Visible = false;
			graph.Panel.MarginBottom = 6D;
			graph.Panel.MarginLeft = 6D;
			graph.Panel.MarginRight = 20D;
			graph.Panel.MarginTop = 12D;
			graph.Panel.MarginUnits = PanelMarginUnits.Pixels;
			graph.Panel.Transparent = true;
			graph.Panning.Allow = ScrollModes.None;
			graph.PosLabelTextAlign = Way2H.Right;
			graph.ShowPosLabel = true;
			graph.Size = new Size(471, 262);
			graph.SubFooter.Bevel.ColorOne = Color.FromArgb(255, 255, 255);
			graph.SubFooter.Bevel.ColorTwo = Color.FromArgb(128, 128, 128);
			graph.SubFooter.Bevel.StringColorOne = "FFFFFFFF";
			graph.SubFooter.Bevel.StringColorTwo = "FF808080";
			graph.SubFooter.Font.Name = "||ＭＳ Ｐゴシック||";
			graph.SubHeader.Bevel.ColorOne = Color.FromArgb(255, 255, 255);
			graph.SubHeader.Bevel.ColorTwo = Color.FromArgb(128, 128, 128);
			graph.SubHeader.Bevel.StringColorOne = "FFFFFFFF";
			graph.SubHeader.Bevel.StringColorTwo = "FF808080";
			graph.SubHeader.Font.Name = "||ＭＳ Ｐゴシック||";
			graph.TabIndex = 1;
			graph.Walls.Back.Bevel.ColorOne = Color.FromArgb(255, 255, 255);
			graph.Walls.Back.Bevel.ColorTwo = Color.FromArgb(128, 128, 128);
			graph.Walls.Back.Bevel.StringColorOne = "FFFFFFFF";
			graph.Walls.Back.Bevel.StringColorTwo = "FF808080";
			graph.Walls.Back.Brush.Color = Color.White;
			graph.Walls.Back.Brush.Gradient.Visible = false;
			graph.Walls.Bottom.Bevel.ColorOne = Color.FromArgb(255, 255, 255);
			graph.Walls.Bottom.Bevel.ColorTwo = Color.FromArgb(128, 128, 128);
			graph.Walls.Bottom.Bevel.StringColorOne = "FFFFFFFF";
			graph.Walls.Bottom.Bevel.StringColorTwo = "FF808080";
			graph.Walls.Left.Bevel.ColorOne = Color.FromArgb(255, 255, 255);
			graph.Walls.Left.Bevel.ColorTwo = Color.FromArgb(128, 128, 128);
			graph.Walls.Left.Bevel.StringColorOne = "FFFFFFFF";
			graph.Walls.Left.Bevel.StringColorTwo = "FF808080";
			graph.Walls.Right.Bevel.ColorOne = Color.FromArgb(255, 255, 255);
			graph.Walls.Right.Bevel.ColorTwo = Color.FromArgb(128, 128, 128);
			graph.Walls.Right.Bevel.StringColorOne = "FFFFFFFF";
			graph.Walls.Right.Bevel.StringColorTwo = "FF808080";
			graph.Zoom.Animated = true;
			graph.Zoom.AnimatedSteps = 6;
			graph.Zoom.Brush.Color = Color.Blue;
			graph.Zoom.Brush.Visible = false;
			graph.Zoom.History = true;
			graph.Zoom.MinPixels = 4;
			graph.Zoom.Pen.Color = Color.Blue;
			graph.Zoom.UseNativePen = true;
			// 
			// teeOpenGL
			// 
			teeOpenGL.AmbientLight = 100;
			teeOpenGL.FontExtrusion = 2;
			teeOpenGL.FontOutlines = true;
			teeOpenGL.Shininess = 1D;
			teeOpenGL.TextureQuality = false;
			// 
			// CutAcc3DGraph
			// 
			this.AutoScaleMode = AutoScaleMode.None;
			this.Controls.Add(graph);
			this.Name = "CutAcc3DGraph";
			this.Size = new Size(471, 262);
			this.Load += new EventHandler(CutAcc3DGraph_Load);
			this.VisibleChanged += new EventHandler(CutAcc3DGraph_VisibleChanged);
			this.Paint += new PaintEventHandler(CutAcc3DGraph_Paint);
			this.Resize += new EventHandler(CutAcc3DGraph_Resize);
			this.ResumeLayout(false);
		}
	}
}
