/*
 * A Windows Forms control that shows four frequency graphs, for the X, Y, Z and Ae acceleration
 * trends, either stacked in a four-row table or one at a time. Init stores the result sequence and
 * config, names each graph from the result, and builds the FFT values and the valid time range.
 * Setting SelectedSpan builds acceleration values for that span, and it reads Seq.Result and
 * _Config, so Init is expected to run first. AttachCutGraphControl adds a vertical cursor to an
 * outside time graph, and clicks or cursor drags there set the current time, checked against the
 * FFT time range. Draw pushes the shared span, time and values into every graph and then redraws
 * each one.
 */
using Ralvero.Common;
using Ralvero.Common.Data;
using Ralvero.Common.UI;
using Ralvero.VALVARIO.KMLib.Controls;
using Ralvero.VALVARIO.KMLib.CutResults;
using Ralvero.VALVARIO.KMLib.CutResults.CutPaths;
using Ralvero.VALVARIO.KMLib.Enums;
using Ralvero.VALVARIO.KMLib.Mc;
using Ralvero.VALVARIO.KMLib.Work;
using GalleVio;
using Steema.TeeChart.Tools;
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Linq;

namespace Ralvero.VALVARIO.KMV
{
  public class CutAccFft2DGraphs
    : System.Windows.Forms.UserControl, ICutResultGraph
  {


    /// <summary>
    /// Starts with an empty handler, so raising the event never needs a null check.
    /// </summary>
    public event EventHandler StateChange = (a,b) => { };

    private System.ComponentModel.IContainer components;
    private System.Windows.Forms.TableLayoutPanel pnl;
    private CutAccFreq2DGraph cutAccFreq2DGraphX;
    private CutAccFreq2DGraph cutAccFreq2DGraphY;
    private CutAccFreq2DGraph cutAccFreq2DGraphZ;
    private CutAccFreq2DGraph cutAccFreq2DGraphAe;

    private CutResultSeq Seq { get; set; } = new CutResultSeq();
    private CutAccValues _AccValues { get; set; }
    private CutFftValues _FftValues;
    private CutPathGraphConfig _Config { get; set; }
    /// <summary>
    /// Kept in the fixed order X, Y, Z, Ae, and Draw, GetImages and ItemNames all follow this
    /// order.
    /// </summary>
    private List<ICutAccGraph> Graphs { get; }

    private CutGraph _cutGraph;


    private PrgSpan _PrgSpan { get; set; }

    private CursorTool _pickupLine;
    /// <summary>
    /// Current time in seconds after the result's begin date, checked against CurTimeRange whenever
    /// it is set.
    /// </summary>
    private double CurTime { get; set; }

    /// <summary>
    /// Runs from the first to the last FFT time stamp and is set in RefreshValueAndConfig.
    /// </summary>
    private Ralvero.Common.Data.Range<double> CurTimeRange { get; set; }

    /// <summary>
    /// Equal to AllItemName shows all four graphs in the table; any other value is matched against
    /// a single graph name from ItemNames.
    /// </summary>
    public string SelectedItemName { private get; set; }
    private static string ResStr(int no)
    {
      return Program.ResStr.Get(nameof(CutAccFft2DGraphs), no);
    }
    private string AllItemName { get { return ResStr(1); } }


    public CutAccFft2DGraphs()
    {
      this.InitializeComponent();

      // In the designer the constructor stops here, before Gui.Init runs and before Graphs is
      // filled.
      if (Program.IsDesignMode) return;
      Gui.Init(this);

      this.Graphs = new List<ICutAccGraph>()
      {
        this.cutAccFreq2DGraphX,
        this.cutAccFreq2DGraphY,
        this.cutAccFreq2DGraphZ,
        this.cutAccFreq2DGraphAe,
      };

      // Init overwrites these names with trend names taken from the result.
      this.cutAccFreq2DGraphX.GraphName = "X";
      this.cutAccFreq2DGraphY.GraphName = "Y";
      this.cutAccFreq2DGraphZ.GraphName = "Z";
      this.cutAccFreq2DGraphAe.GraphName = "Ae";

    }

    public void Init(
        CutResultSeq seq
      , CutPathGraphConfig config
    )
    {
      this.Seq = seq;
      this._Config = config;

      foreach (var g in this.Graphs)
      {
        // The axis type's BaseType is the key that TrendName is looked up with.
        var type = g.AccAxisType.BaseType();
        g.Init(this.Seq);
        g.GraphName = this.Seq.Result.TrendName(type);
      }

      // Builds the FFT values and time range from the new result, then draws.
      this.RefreshValueAndConfig();

    }


    public void AttachCutGraphControl(CutGraph cutGraph)
    {
      this._cutGraph = cutGraph;

      // The vertical cursor on the outside time graph marks CurTime and starts inactive.
      this._pickupLine = new CursorTool();
      this._cutGraph.Graph.Tools.Add(this._pickupLine);
      this._pickupLine.Active = false;
      this._pickupLine.Style = CursorToolStyles.Vertical;
      this._pickupLine.Pen.Color = Color.FromArgb(255, Color.Blue);
      this._pickupLine.Change += this.cutGgraphPickpuLine_Change;

      this._cutGraph.GraphClick += this.cutGgraph_GraphClick;
    }



    public bool CanEditSetting { get { return false; } }
    public bool CanEditScale { get { return true; } }


    public CutResultTrendInfo TrendInfo { set { /* NULL */} }

    public void Draw()
    {

      // The panel shows only in all-graphs mode; in single mode the chosen graph is moved onto
      // this control itself, so the hidden panel does not hide it.
      this.pnl.Visible = (this.SelectedItemName == this.AllItemName);

      foreach (var graph in this.Graphs)
      {
        if (this.SelectedItemName == this.AllItemName)
        {
          graph.Parent = this.pnl;
        }
        else
        {
          graph.Parent = this;
        }
        // For example, selecting "Y" shows only the Y graph, while the all entry shows every
        // graph.
        graph.Visible = this.SelectedItemName.EqualsAny(
            this.AllItemName, graph.GraphName);
      }

      // Every graph gets the same span, time and values before any graph draws.
      foreach (var graph in this.Graphs)
      {
        graph.Range = this._PrgSpan;
        graph.CurTime = this.CurTime;
        graph.AccValues = this._AccValues;
        graph.FftValues = this._FftValues;
      }

      foreach (var graph in this.Graphs)
      {
        graph.Draw();
      }

    }

    public void EditSetting()
    {

      using (var form = new Forms.SelectFftGraphScaleForm())
      {

        form.IsFft2d = true;

        form.Items = Program.EditedConfig.CutResultGraphFftConfig.Get2dConfigItems();
        form.IsPowerAxisLogarithmic = Program.EditedConfig.CutResultGraphFftConfig.IsPowerAxisLogarithmic;
        // Settings are applied, written and redrawn only on OK, so Cancel leaves the config
        // unchanged.
        if (form.ShowDialogAndDispose(this.Parent) == System.Windows.Forms.DialogResult.OK) {

          Program.EditedConfig.CutResultGraphFftConfig.ApplyConfigItems(form.Items);

          Program.EditedConfig.CutResultGraphFftConfig.
              IsPowerAxisLogarithmic = form.IsPowerAxisLogarithmic;

          Program.EditedConfig.Write();

          this.Draw();
        }
      }

    }

    public Dictionary<string, Bitmap> GetImages()
    {
      var lst = new Dictionary<string, Bitmap>();
      foreach(var graph in this.Graphs)
      {
        if (graph.Visible)
        {
          // Keyed by graph name, so Add throws if two visible graphs share a name.
          lst.Add(graph.GraphName, graph.CreateBitmap());
        }
      }
      return lst;
    }


    public string GraphName { get { return ResStr(2); } }

    public List<string> ItemNames
    {
      get
      {
        // The all entry comes first, followed by the graph names in X, Y, Z, Ae order.
        var lst = new List<string>() { this.AllItemName };
        lst.AddRange(this.Graphs.Select(x => x.GraphName));
        return lst;
      }
    }

    [System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)]
    [System.ComponentModel.Browsable(false)]
    public PrgSpan SelectedSpan
    {
      set
      {

        this._PrgSpan = value;
        // Acceleration values are rebuilt for every new span from the current result and config.
        this._AccValues = new CutAccValues(this.Seq.Result, this._Config, this._PrgSpan);

        foreach (var graph in this.Graphs)
        {
          graph.Range = value;
        }

        this.Draw();
      }
    }

    public System.Windows.Forms.Control ToolbarControl{get { return null; }}

    private void cutGgraph_GraphClick(object sender, DateTimeEventArg e)
    {
      var range = this.CurTimeRange;
      // The click date is turned into seconds after the result's begin date; for example, begin
      // 10:00:00 and click 10:00:05 give 5 before ValidateValue.
      this.CurTime = range.ValidateValue(
                    e.Date.ToTimeSpan().TotalSeconds - this.Seq.Result.BeginDate.ToTimeSpan().TotalSeconds);

      // Moves the cursor to the validated time, so it shows the same time the graphs use.
      this._pickupLine.XValue = TimeSpan.FromSeconds(this.CurTime).ToDblForTChart();

      this.Draw();
    }

    private void cutGgraphPickpuLine_Change(object sender, CursorChangeEventArgs e)
    {
      var range = this.CurTimeRange;
      this.CurTime = range.ValidateValue(this._pickupLine.XValue.ToTimeSpanForTChart().TotalSeconds);

      // Writes the validated time back, so a drag outside the range is pulled back to the value
      // ValidateValue returns.
      this._pickupLine.XValue = TimeSpan.FromSeconds(this.CurTime).ToDblForTChart();

      this.Draw();

    }
    private void RefreshValueAndConfig()
    {
      this._FftValues = new CutFftValues(this.Seq.Result);

      // With no time stamps, FirstOrDefault and LastOrDefault give TimeSpan.Zero, so the range
      // runs from 0 to 0.
      this.CurTimeRange = new Ralvero.Common.Data.Range<double>(
            this._FftValues.TimeStamps.FirstOrDefault().TotalSeconds,
            this._FftValues.TimeStamps.LastOrDefault().TotalSeconds);

      this.Draw();
    }

    public bool CanVisible { get {

      // The graph shows only for a loaded result from an Mc machine type whose first path has at
      // least one FFT data flag set.
      if (this.Seq.Result == null) return false;

      if (this.Seq.Result.MachineMajorType.IsMc().Not()) return false;

      if (this.Seq.Result.PathResults[0].AccFftDataExists.All(x => x.Not())) return false;

      return true;


    } }

    public bool CanSave { get { return true; } }

    bool ICutResultGraph.Visible
    {
      get { return this.Visible; }
      set { this.Visible = value; }
    }

    protected override void Dispose(bool disposing)
    {
      if (disposing && (this.components != null))
      {
        this.components.Dispose();
      }
      base.Dispose(disposing);
    }

    private void InitializeComponent()
    {
      this.pnl = new System.Windows.Forms.TableLayoutPanel();
      this.cutAccFreq2DGraphAe = new CutAccFreq2DGraph();
      this.cutAccFreq2DGraphX = new CutAccFreq2DGraph();
      this.cutAccFreq2DGraphY = new CutAccFreq2DGraph();
      this.cutAccFreq2DGraphZ = new CutAccFreq2DGraph();
      this.pnl.SuspendLayout();
      this.SuspendLayout();
      // 
      // pnl
      // 
      this.pnl.ColumnCount = 1;
      this.pnl.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100F));
      this.pnl.Controls.Add(this.cutAccFreq2DGraphAe, 0, 3);
      this.pnl.Controls.Add(this.cutAccFreq2DGraphX, 0, 0);
      this.pnl.Controls.Add(this.cutAccFreq2DGraphY, 0, 1);
      this.pnl.Controls.Add(this.cutAccFreq2DGraphZ, 0, 2);
      this.pnl.Dock = System.Windows.Forms.DockStyle.Fill;
      this.pnl.Location = new Point(0, 0);
      this.pnl.Name = "pnl";
      this.pnl.RowCount = 4;
      this.pnl.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25F));
      this.pnl.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25F));
      this.pnl.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25F));
      this.pnl.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25F));
      this.pnl.Size = new Size(499, 454);
      this.pnl.TabIndex = 17;
      // 
      // cutAccFreq2DGraphAe
      // 
      this.cutAccFreq2DGraphAe.AccAxisType = CutResultTrendType.AccAe;
      this.cutAccFreq2DGraphAe.AccValues = null;
      this.cutAccFreq2DGraphAe.CurTime = 0D;
      this.cutAccFreq2DGraphAe.Dock = System.Windows.Forms.DockStyle.Fill;
      this.cutAccFreq2DGraphAe.FftValues = null;
      this.cutAccFreq2DGraphAe.GraphName = null;
      this.cutAccFreq2DGraphAe.Location = new Point(0, 339);
      this.cutAccFreq2DGraphAe.Margin = new System.Windows.Forms.Padding(0);
      this.cutAccFreq2DGraphAe.Name = "cutAccFreq2DGraphAe";
      this.cutAccFreq2DGraphAe.Range = null;
      this.cutAccFreq2DGraphAe.Size = new Size(499, 115);
      this.cutAccFreq2DGraphAe.TabIndex = 3;
      // 
      // cutAccFreq2DGraphX
      // 
      this.cutAccFreq2DGraphX.AccAxisType = CutResultTrendType.AccX;
      this.cutAccFreq2DGraphX.AccValues = null;
      this.cutAccFreq2DGraphX.CurTime = 0D;
      this.cutAccFreq2DGraphX.Dock = System.Windows.Forms.DockStyle.Fill;
      this.cutAccFreq2DGraphX.FftValues = null;
      this.cutAccFreq2DGraphX.GraphName = null;
      this.cutAccFreq2DGraphX.Location = new Point(0, 0);
      this.cutAccFreq2DGraphX.Margin = new System.Windows.Forms.Padding(0);
      this.cutAccFreq2DGraphX.Name = "cutAccFreq2DGraphX";
      this.cutAccFreq2DGraphX.Range = null;
      this.cutAccFreq2DGraphX.Size = new Size(499, 113);
      this.cutAccFreq2DGraphX.TabIndex = 0;
      // 
      // cutAccFreq2DGraphY
      // 
      this.cutAccFreq2DGraphY.AccAxisType = CutResultTrendType.AccY;
      this.cutAccFreq2DGraphY.AccValues = null;
      this.cutAccFreq2DGraphY.CurTime = 0D;
      this.cutAccFreq2DGraphY.Dock = System.Windows.Forms.DockStyle.Fill;
      this.cutAccFreq2DGraphY.FftValues = null;
      this.cutAccFreq2DGraphY.GraphName = null;
      this.cutAccFreq2DGraphY.Location = new Point(0, 113);
      this.cutAccFreq2DGraphY.Margin = new System.Windows.Forms.Padding(0);
      this.cutAccFreq2DGraphY.Name = "cutAccFreq2DGraphY";
      this.cutAccFreq2DGraphY.Range = null;
      this.cutAccFreq2DGraphY.Size = new Size(499, 113);
      this.cutAccFreq2DGraphY.TabIndex = 1;
      // 
      // cutAccFreq2DGraphZ
      // 
      this.cutAccFreq2DGraphZ.AccAxisType = CutResultTrendType.AccZ;
      this.cutAccFreq2DGraphZ.AccValues = null;
      this.cutAccFreq2DGraphZ.CurTime = 0D;
      this.cutAccFreq2DGraphZ.Dock = System.Windows.Forms.DockStyle.Fill;
      this.cutAccFreq2DGraphZ.FftValues = null;
      this.cutAccFreq2DGraphZ.GraphName = null;
      this.cutAccFreq2DGraphZ.Location = new Point(0, 226);
      this.cutAccFreq2DGraphZ.Margin = new System.Windows.Forms.Padding(0);
      this.cutAccFreq2DGraphZ.Name = "cutAccFreq2DGraphZ";
      this.cutAccFreq2DGraphZ.Range = null;
      this.cutAccFreq2DGraphZ.Size = new Size(499, 113);
      this.cutAccFreq2DGraphZ.TabIndex = 2;
      // 
      // CutAccFft2DGraphs
      // 
      this.AutoScaleDimensions = new SizeF(6F, 12F);
      this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
      this.Controls.Add(this.pnl);
      this.Name = "CutAccFft2DGraphs";
      this.Size = new Size(499, 454);
      this.pnl.ResumeLayout(false);
      this.ResumeLayout(false);
    }
  }
}
