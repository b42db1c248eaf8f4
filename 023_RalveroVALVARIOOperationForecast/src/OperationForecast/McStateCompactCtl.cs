/*
 * Shows one machine's state as a compact card with a colored badge holding a 1-based order number,
 * the machine name, a manual button, three value tiles, a pause-reason text, a process-info line
 * and a schedule chart. Assigning DataContext stores an McState and redraws the whole card through
 * Draw. Init stores the sequence object that each Draw passes to the chart and that the manual
 * button uses. SetChartVisible switches the control between two fixed heights.
 */
using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using Ralvero.Common.Data;
using Ralvero.Common.UI;
using Ralvero.VALVARIO.KMLib.OperationForecasts;
using Ralvero.VALVARIO.OperationForecastPlugin.Schedules;
using Ralvero.VALVARIO.ViewerPluginBase;

namespace Ralvero.VALVARIO.OperationForecastPlugin.OperationForecast
{
  public partial class McStateCompactCtl : UserControl, IMcStateCtrl, IDisposable
  {
    /// <summary>
    /// Height without the chart; WithChartHeight is 65 pixels taller (248 − 183).
    /// </summary>
    private int NoneChartHeight
    {
      get
      {
        return 180 + 3;
      }
    }

    private int WithChartHeight
    {
      get
      {
        return 245 + 3;
      }
    }

    public int OrderNo { get; set; }

    public McStateCompactCtl()
    {
      this.InitializeComponent();
      // In design mode the designer placeholder texts stay and nothing is drawn.
      if (Program.IsDesignMode)
      {
        return;
      }
      this.SetDoubleBuffered(true, true);
      // Resource entries 1 to 8 under the "McStateCompactCtl" key replace the designer
      // placeholders.
      this.lblNextProcessingTime_suf.Text = ResStr(1);
      this.lblNextProcessingTime_hd.Text = ResStr(2);
      this.lbWorkingTime_suf.Text = ResStr(3);
      this.lbWorkingTime_hd.Text = ResStr(4);
      this.lblPauseReason.Text = ResStr(5);
      this.lblTimeToNextStop_suf.Text = ResStr(6);
      this.lblTimeToNextStop_hd.Text = ResStr(7);
      this.lblMcName.Text = ResStr(8);
      // No state is set yet, so Draw uses its fallbacks: a gray badge, an empty name and an order
      // number of "1".
      this.Draw();
    }

    public UserControl Self
    {
      get
      {
        return this;
      }
    }

    PanelEx IMcStateCtrl.McStateColorPanel
    {
      get
      {
        return this.pnlMcStateColor;
      }
    }

    PanelEx IMcStateCtrl.MainPanel
    {
      get
      {
        return this.pnlMain;
      }
    }

    public void SetChartVisible(bool visible)
    {
      this.ctrlChart.Visible = visible;
      // For example, visible true gives 248 and false gives 183.
      this.Height = visible ? this.WithChartHeight : this.NoneChartHeight;
    }

    [Browsable(false)]
    public McState DataContext
    {
      get
      {
        return this._mcState;
      }
      set
      {
        // Every assignment, even of the same object, triggers a full redraw.
        this.SetProperty<McState>(out this._mcState, value);
      }
    }

    public void Init(OperationForecastSeq seq)
    {
      this._seq = seq;
      this.SetPanelExBorder(false);
      this.ctrlChart.Init();
    }

    public void SetVisible(bool visible)
    {
      this.Visible = visible;
    }

    private void Draw()
    {
      // Fill and border share the state color, so the badge is one solid color, gray when there is
      // no state.
      this.pnlMcStateColor.FillColor = (this.pnlMcStateColor.FillColor2 = this._mcState?.McStateColor ?? Color.Gray);
      this.pnlMcStateColor.BorderColor = this.pnlMcStateColor.FillColor;
      this.lblMcName.Text = this._mcState?.MachineInfo?.Name ?? "";
      // The manual button's container shows only while the machine runs and manual viewing is
      // enabled.
      this.lm1.Visible = (this.IsMcRunning() && this.ManualEnabled());
      // Each tile gets the minutes from a TimeSpan, or null without state. Red passes the pause
      // flag, green passes no-next-process and blue passes next-stop-is-end as its end flag.
      this.UpdateValueLbl(this.lr1, this.lr2, this.lblTimeToNextStop, this.lblTimeToNextStop_suf, this.lblTimeToNextStop_nov, this.lblTimeToNextStop_text, (this._mcState != null) ? new double?(this._mcState.TimeToNextStop.TotalMinutes) : null, this.ValueVisible(), this.IsPause(), false);
      this.UpdateValueLbl(this.lg1, this.lg2, this.lblNextProcessingTime, this.lblNextProcessingTime_suf, this.lblNextProcessingTime_nov, this.lblNextProcessingTime_text, (this._mcState != null) ? new double?(this._mcState.NextProcessingTime.TotalMinutes) : null, this.ValueVisible(), false, this.HasNoNextProcess());
      this.UpdateValueLbl(this.lb1, this.lb2, this.lbWorkingTime, this.lbWorkingTime_suf, this.lbWorkingTime_nov, this.lbWorkingTime_text, (this._mcState != null) ? new double?(this._mcState.CurrentOrNextStoppingTime.TotalMinutes) : null, this.ValueVisible(), false, this.NextStopIsEnd());
      // OrderNo is zero-based: 0 shows as "1". The text color comes from the badge fill via
      // BackToFore.
      this.lblOrderNo.Text = (this.OrderNo + 1).ToString();
      this.lblOrderNo.ForeColor = this.pnlMcStateColor.FillColor.BackToFore();
      string text = this.CreatePauseReasonStr(this.ValueVisible(), this.NextStopIsEnd(), true);
      this.lblPauseReason.Text = text;
      this.lblProcessInfo.Visible = this.IsMcRunning();
      this.lblProcessInfo.Text = (((this._mcState != null) ? this._mcState.ProcessInfo : null) ?? "");
      // With no machine info the chart receives a default McIdInfo; SystemNo is always 0 here.
      McIdInfo mcIdInfo = default(McIdInfo);
      if (this._mcState?.MachineInfo != null)
      {
        mcIdInfo.McId = this._mcState.MachineInfo.McId;
        mcIdInfo.SystemNo = 0;
        mcIdInfo.Name = this._mcState.MachineInfo.Name;
      }
      this.ctrlChart.Draw(this._seq, mcIdInfo);
    }

    public void UpdateValueLbl(Panel panelTime, Panel panelNonTime, Label timeLbl, Label minStrLbl, Label nonValueLabel, Label textLabel, double? minValue, bool valueVisible, bool isPause, bool processEnd)
    {
      // Both panels are made visible first so that the chosen callback only needs to hide what it
      // does not use. The first three callbacks show one text label and hide the time panel; the
      // last fills the number and suffix and hides the non-time panel.
      panelTime.Visible = (panelNonTime.Visible = true);
      ((IMcStateCtrl) this).UpdateValueLbl(minValue, valueVisible, isPause, processEnd, delegate(string str)
      {
        nonValueLabel.Text = str;
        nonValueLabel.Visible = true;
        textLabel.Visible = false;
        panelTime.Visible = false;
      }, delegate(string str)
      {
        textLabel.Text = str;
        textLabel.Visible = true;
        nonValueLabel.Visible = false;
        panelTime.Visible = false;
      }, delegate(string str)
      {
        textLabel.Text = str;
        textLabel.Visible = true;
        nonValueLabel.Visible = false;
        panelTime.Visible = false;
      }, delegate(string timeStr, string minStr)
      {
        timeLbl.Text = timeStr;
        minStrLbl.Text = minStr;
        panelNonTime.Visible = false;
      });
    }

    private void SetProperty<T>(out T field, T value)
    {
      field = value;
      this.Draw();
    }

    private void imgManual_Click(object sender, EventArgs e)
    {
      // Needs Init and DataContext to have been set before the click.
      this._seq.OpenManualAsync(this._mcState.ManualInfo);
    }

    private static string ResStr(int no)
    {
      return ViewerPlugin.ResStr.Get("McStateCompactCtl", no);
    }

    /// <summary>
    /// Null until DataContext is assigned; Draw handles the null case.
    /// </summary>
    private McState _mcState;

    private OperationForecastSeq _seq;
  }
}
