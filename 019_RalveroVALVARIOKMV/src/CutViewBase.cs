/*
 * A base control for cut result views that exposes the selected path, path index and result
 * through Seq.SelectedMc. It also keeps a list of highlighted date ranges and an optional list of
 * matching colours. Setting or resetting highlights raises HighLightChange. Subclasses override
 * GetMaxValue, Init and Select, whose base versions call Program.ThrowException.
 */
using System;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.Linq;
using Ralvero.Common.Data;
using Ralvero.Common.UI;
using Ralvero.VALVARIO.KMLib.Controls;
using Ralvero.VALVARIO.KMLib.CutResults;
using Ralvero.VALVARIO.KMLib.Enums;
using Ralvero.VALVARIO.KMLib.Mc;
using Ralvero.VALVARIO.KMLib.Work;

namespace Ralvero.VALVARIO.KMV
{
  public class CutViewBase : System.Windows.Forms.UserControl
  {
    private System.ComponentModel.IContainer components;

    /// <summary>
    /// Starts as an empty sequence, and CurrentPath, PathIndex and Result all read SelectedMc from
    /// it.
    /// </summary>
    protected CutResultSeq Seq { get; set; } = new CutResultSeq();

    public PathResult CurrentPath
    {
      get { return this.Seq.SelectedMc.PathResult; }
    }

    public int PathIndex
    {
      get { return this.Seq.SelectedMc.PathIndex; }
    }

    public ICutResult Result
    {
      get { return this.Seq.SelectedMc.Result; }
    }

    #region HighLightの設定と取得関連

    public event EventHandler HighLightChange = (a, b) => { };

    public event EventHandler DrawChange = (a, b) => { };

    private List<IDateTimeRange> _HighLights { get; }
      = new List<IDateTimeRange>();

    /// <summary>
    /// Matches _HighLights by index only when set through SetHighLightsWithColors; it is empty
    /// after SetHighLights or ResetHighLight, so readers must allow an empty list.
    /// </summary>
    private List<System.Drawing.Color?> _HighLightsColors { get; }
      = new List<System.Drawing.Color?>();

    public virtual double GetMaxValue(CutResultTrendInfo info)
    {
      // Calling the base method reaches Program.ThrowException, and the return is there only
      // because the method must return a value.
      Program.ThrowException("Not Implemente");
      return 0;
    }

    public virtual void Init(CutResultSeq seq)
    {
      Program.ThrowException("Not Implemente");
    }

    public virtual void Select(DateTime date)
    {
      Program.ThrowException("Not Implemente");
    }

    public ReadOnlyCollection<IDateTimeRange> HighLights
    {
      // A read-only wrapper over the live list, so callers see later changes but cannot edit the
      // list.
      get { return _HighLights.AsReadOnly(); }

    }

    public ReadOnlyCollection<System.Drawing.Color?> HighLightsColors
    {
      get { return _HighLightsColors.AsReadOnly(); }
    }

    public void ResetHighLight()
    {
      this._HighLights.Clear();
      this._HighLightsColors.Clear();
      this.OnHighLightChange();
    }

    protected virtual void OnHighLightChange()
    {
      this.HighLightChange(this, System.EventArgs.Empty);
    }

    protected void SetHighLights(IDateTimeRange dates)
    {
      SetHighLights(new List<IDateTimeRange>() { dates });
    }

    protected void SetHighLights(IList<IDateTimeRange> dates)
    {
      this._HighLights.Initialize(dates);
      // Colours are cleared so that no colour from an earlier call is paired with the new ranges.
      this._HighLightsColors.Clear();
      this.OnHighLightChange();
    }

    protected void SetHighLightsWithColors(IList<(IDateTimeRange, System.Drawing.Color?)> dateAndColors)
    {
      this._HighLights.Initialize(dateAndColors.Select(x => x.Item1));
      // Both lists are filled from the same tuples, so item i of each list belongs together.
      this._HighLightsColors.Initialize(dateAndColors.Select(x => x.Item2));
      this.OnHighLightChange();
    }

    protected virtual void OnDrawChange()
    {
      this.DrawChange(this, System.EventArgs.Empty);
    }

    #endregion

    #region Baseクラスの処理

    public CutViewBase()
    {
      this.InitializeComponent();

      // In the designer the constructor stops before Gui.Init.
      if (Program.IsDesignMode) return;
      Gui.Init(this);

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
      this.SuspendLayout();
      this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None;
      this.Name = "CutViewBase";
      this.Size = new System.Drawing.Size(1280, 300);
      this.ResumeLayout(false);
    }

    #endregion

  }
}
