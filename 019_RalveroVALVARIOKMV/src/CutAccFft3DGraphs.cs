/*
 * Shows four acceleration/FFT graphs for a cut result, either stacked together in the table panel
 * or as a single graph filling the control. Init stores the sequence and config, initializes each
 * graph and builds the FFT values. Setting SelectedSpan rebuilds the acceleration values for that
 * span. After AttachCutGraphControl, clicks or cursor drags on the attached CutGraph set the
 * current time, which is validated against the FFT timestamp range. Each of these paths ends in
 * Draw, which hands the shared span, time and value objects to every graph and then redraws them.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Linq;

using System.Windows.Forms;
using System.Windows.Forms.VisualStyles;
using Steema.TeeChart;
using Steema.TeeChart.Drawing;
using Steema.TeeChart.Styles;
using Steema.TeeChart.Tools;

using Ralvero.Common;
using Ralvero.Common.Data;
using Ralvero.Common.UI;
using Ralvero.VALVARIO.KMLib;
using Ralvero.VALVARIO.KMLib.Controls;
using Ralvero.VALVARIO.KMLib.CutResults;
using Ralvero.VALVARIO.KMLib.Mc;
using Ralvero.VALVARIO.KMLib.Work;
using Ralvero.VALVARIO.KMV;
using Ralvero.VALVARIO.KMLib.Enums;
using Ralvero.VALVARIO.KMV.Forms;
using Ralvero.VALVARIO.KMLib.CutResults.CutPaths;

using GalleVio;


namespace Ralvero.VALVARIO.KMV
{
	public partial class CutAccFft3DGraphs : System.Windows.Forms.UserControl,ICutResultGraph
	{
		private CutResultSeq Seq { get; set; } = new CutResultSeq();
		private double CurTime { get; set; }
		public string SelectedItemName { private get; set; }
		/// <summary>
		/// In design mode the constructor returns before this list is built, so Graphs stays null
		/// there.
		/// </summary>
		private List<ICutAccGraph> Graphs { get; }

		bool ICutResultGraph.Visible { get => Visible; set => Visible = value; }

		public CutAccFft3DGraphs()
		{
			InitializeComponent();

			// In design mode Gui.Init, the graph list and the graph names are all skipped.
			if (Program.IsDesignMode)
				return;

			Gui.Init(this);

			Graphs = new List<ICutAccGraph>
			{
				cutAcc3DGraphX,
				cutAcc3DGraphY,
				cutAcc3DGraphZ,
				cutAcc3DGraphAe,
			};

			// Init later replaces these names with the result's trend names, and Draw and
			// ItemNames match the selected item against GraphName.
			cutAcc3DGraphX.GraphName = "X";
			cutAcc3DGraphY.GraphName = "Y";
			cutAcc3DGraphZ.GraphName = "Z";
			cutAcc3DGraphAe.GraphName = "Ae";
		}

		/// <summary>
		/// DisplaydPathIndex is used as given, so an index outside PathResults throws here.
		/// </summary>
		private PathResult CurrentPathResult => Seq.Result.PathResults[DisplaydPathIndex];
		private static string ResStr(int no) { return Program.ResStr.Get(nameof(CutAccFft3DGraphs), no); }

		#region ICutResultGraph メンバー

		public event EventHandler StateChange = delegate { };
		public System.Windows.Forms.Control ToolbarControl { get { return null; } }

		CutGraph _cutGraph;
		Steema.TeeChart.Tools.CursorTool _pickupLine = null;
		/// <summary>
		/// Must run before Init, because RefreshValueAndConfig sets _pickupLine.Active. The cursor
		/// stays inactive until then.
		/// </summary>
		public void AttachCutGraphControl(CutGraph cutGraph)
		{
			_cutGraph = cutGraph;

			_pickupLine = new CursorTool();
			_cutGraph.Graph.Tools.Add(_pickupLine);
			_pickupLine.Active = false;
			_pickupLine.Style = CursorToolStyles.Vertical;
			_pickupLine.Pen.Color = Color.FromArgb(255, Color.Blue);
			_pickupLine.Change += cutGgraphPickpuLine_Change;
			_cutGraph.GraphClick += cutGgraph_GraphClick;
		}

		public Range<double> CurTimeRange { get; private set; }

		void cutGgraph_GraphClick(object sender, DateTimeEventArg e)
		{
			// The click date becomes seconds from the result's begin date, so a click at 10:00:05
			// with a begin date of 10:00:00 gives 5. Writing the validated value back onto the
			// cursor moves the line to that time.
			CurTime = CurTimeRange.ValidateValue(e.Date.ToTimeSpan().TotalSeconds - Seq.Result.BeginDate.ToTimeSpan().TotalSeconds);
			_pickupLine.XValue = TimeSpan.FromSeconds(CurTime).ToDblForTChart();
			Draw();
		}

		void cutGgraphPickpuLine_Change(object sender, Steema.TeeChart.Tools.CursorChangeEventArgs e)
		{
			// The cursor's X value is already in seconds from the begin date, so only validation
			// is applied before it is written back.
			CurTime = CurTimeRange.ValidateValue(_pickupLine.XValue.ToTimeSpanForTChart().TotalSeconds);
			_pickupLine.XValue = TimeSpan.FromSeconds(CurTime).ToDblForTChart();
			Draw();
		}

		void RefreshValueAndConfig()
		{
			// FFT values cover the whole result, independent of the span. When there are no
			// timestamps, FirstOrDefault and LastOrDefault give TimeSpan.Zero, so the range
			// becomes 0 to 0.
			_FftValues = new CutFftValues(Seq.Result);
			_pickupLine.Active = false;
			CurTimeRange = new Range<double>(_FftValues.TimeStamps.FirstOrDefault().TotalSeconds, _FftValues.TimeStamps.LastOrDefault().TotalSeconds);

			Draw();
		}

		public CutResultTrendInfo TrendInfo { set { } }

		private CutPathGraphConfig _Config { get; set; }
		private PrgSpan _PrgSpan { get; set; }

		[Browsable(false)]
		[EditorBrowsable(EditorBrowsableState.Never)]
		public PrgSpan SelectedSpan
		{
			set
			{
				_PrgSpan = value;

				// Trend values depend on the span, so they are rebuilt on every selection; this
				// relies on _Config, which Init assigns.
				_AccValues = new CutAccValues(Seq.Result, _Config, _PrgSpan);

				Draw();
			}
		}

		public int DisplaydPathIndex { get; set; }

		public void Draw()
		{
			// When the all entry is selected, every graph is moved into pnl. Otherwise each graph
			// is moved onto the control itself with pnl hidden, and only the graph whose name
			// matches stays visible.
			pnl.Visible = SelectedItemName == AllItemName;

			foreach (var x in Graphs)
			{
				if (SelectedItemName == AllItemName)
				{
					x.Parent = pnl;
				}
				else
				{
					x.Parent = this;
				}
				x.Visible = SelectedItemName.EqualsAny(AllItemName, x.GraphName);
			}

			foreach (var x in Graphs)
			{
				// Every graph receives the same _AccValues and _FftValues objects.
				x.Range = _PrgSpan;
				x.CurTime = CurTime;
				x.AccValues = _AccValues;
				x.FftValues = _FftValues;
			}
			foreach (var x in Graphs)
			{
				x.Draw();
			}

		}


		/// <summary>
		/// Seq and _Config must be set first, since graph names come from Seq.Result and the
		/// SelectedSpan setter builds CutAccValues from _Config.
		/// </summary>
		public void Init(CutResultSeq seq, CutPathGraphConfig config)
		{
			Seq = seq;
			_Config = config;
			foreach (var x in Graphs)
			{
				CutResultTrendType type = x.AccAxisType.BaseType();
				x.Init(Seq);
				x.GraphName = Seq.Result.TrendName(type);
			}
			RefreshValueAndConfig();
		}

		public string GraphName { get { return ResStr(1); } }
		public List<string> ItemNames
		{
			get
			{
				var names = new List<string>();
				names.Add(AllItemName);
				// The list starts with the all entry, followed in X, Y, Z, Ae order by only those
				// graphs whose trend file exists for the displayed path.
				names.AddRange(Graphs.Where(x => CurrentPathResult.TrendFileExists[x.AccAxisType]).Select(x => x.GraphName).ToList());
				return names;
			}
		}

		public CutAccValues _AccValues { get; set; }

		CutFftValues _FftValues { get; set; }

		private string AllItemName { get { return ResStr(2); } }

		public bool CanEditSetting { get { return false; } }
		public void EditSetting()
		{
			// On OK the dialog's items and log-axis choice are written into the edited config,
			// saved and redrawn. On any other result nothing changes.
			var f = new SelectFftGraphScaleForm();
			f.IsFft3d = true;
			f.Items = Program.EditedConfig.CutResultGraphFftConfig.Get3dConfigItems();
			f.IsPowerAxisLogarithmic = Program.EditedConfig.CutResultGraphFftConfig.IsPowerAxisLogarithmic;
			if (f.ShowDialogAndDispose(Parent) == System.Windows.Forms.DialogResult.OK)
			{
				Program.EditedConfig.CutResultGraphFftConfig.ApplyConfigItems(f.Items);
				Program.EditedConfig.CutResultGraphFftConfig.IsPowerAxisLogarithmic = f.IsPowerAxisLogarithmic;
				Program.EditedConfig.Write();
				Draw();
			}
		}

		public bool CanEditScale { get { return true; } }

		/// <summary>
		/// ビットマップ取得
		/// </summary>
		/// <returns></returns>
		public Dictionary<string, Bitmap> GetImages()
		{
			var images = new Dictionary<string, Bitmap>();

			// Only visible graphs produce bitmaps, keyed by GraphName, so two visible graphs with
			// the same name would make Dictionary.Add throw.
			foreach (var x in Graphs)
			{
				if (x.Visible.Not())
					continue;

				images.Add(x.GraphName, x.CreateBitmap());
			}

			return images;
		}

		public bool CanVisible
		{
			get
			{
				// Casting to object compares references directly, bypassing any overloaded == on
				// the result type. The check also requires a machine type for which IsMc holds and
				// at least one FFT data flag set on the first path.
				if((object)Seq.Result == null)
					return false;

				if (Seq.Result.MachineMajorType.IsMc().Not())
					return false;
				if (Seq.Result.PathResults[0].AccFftDataExists.All(x => x.Not()))
					return false;
				return true;
			}
		}

		public bool CanSave { get { return true; } }

		#endregion

	}

	//------------------------------
	//
	// クラス定義
	//
	//------------------------------
	public class CutAccValues
	{
		public ICutResult Result { get; }
		public CutPathGraphConfig Config { get; }
		public PrgSpan PrgSpan { get; }
		public List<TimeSpan> TimeStamps { get; }
		/// <summary>
		/// With the default constructor every property holds an empty object instead of null. The
		/// three-argument constructor chains to it and then overwrites them.
		/// </summary>
		public CutAccValues()
		{
			Result = new CutResult();
			Config = new CutPathGraphConfig();
			PrgSpan = new PrgSpan();
			TimeStamps = new List<TimeSpan>();
		}

		public PathResult FirstPath { get { return Result.PathResults[0]; } }
		public CutAccValues(ICutResult result, CutPathGraphConfig config, PrgSpan prgSpan) : this()
		{
			Result = result;
			Config = config;
			PrgSpan = prgSpan;
			// Each date in the span, taken at the first path's trend interval, becomes an offset
			// from the begin date, so 10:00:01 with a begin date of 10:00:00 gives one second.
			TimeStamps = PrgSpan.GetDates(FirstPath.TrendInterval).Select(x => x.ToTimeSpan() - result.BeginDate.ToTimeSpan()).ToList();
		}

		public bool Enabled(CutResultTrendType type)
		{
			// Only acceleration trend types are accepted. Any other type throws.
			if (type.IsAcc().Not())
				throw new ArgumentOutOfRangeException("type");
			return FirstPath.TrendFileExists[type];
		}

		/// <summary>
		/// pathの中に複数のtrendがあり、初出のデータを返す
		/// </summary>
		/// <param name="type"></param>
		/// <returns></returns>
		public List<float> GetAccValue(CutResultTrendType type)
		{
			if (type.IsAcc().Not())
				throw new ArgumentOutOfRangeException("type");
			// 指定された加速度軸データ
			return FirstPath.GetTrend(type, PrgSpan);
		}

	}
}
