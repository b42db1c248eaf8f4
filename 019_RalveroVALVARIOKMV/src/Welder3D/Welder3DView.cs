/*
 * A user control that plays back cut results as a time animation and plugs into the cut-result
 * graph host through ICutResultGraph. Init wraps the given sequence in a Welder3DSeq and builds an
 * EditorFlow that binds the comm toggle and speed slider to its config and refreshes labels, the
 * play icon and the time slider from the sequence. The slider, graph clicks and cursor drags all
 * end in Seek, which moves the sequence only while the refresh timer is stopped. While playing,
 * the timer follows Seq.Time on the graph and stops itself once the sequence stops running.
 * AttachCutGraphControl must run before the flow's display step and the pickup handlers, since
 * both use _pickupLine.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Windows.Forms;
using Ralvero.Common.Data;
using Ralvero.Common.UI;
using GalleVio;

namespace Ralvero.VALVARIO.KMV.Welder3D
{
    public partial class Welder3DView : UserControl,
                                        Ralvero.VALVARIO.KMLib.CutResults.ICutResultGraph
    {
        public event EventHandler StateChange = (a, b) => { };

        private Ralvero.VALVARIO.KMLib.CutResults.CutGraph _cutGraph = null;
        private Steema.TeeChart.Tools.CursorTool _pickupLine = null;

        private Ralvero.Common.UI.EditorFlow<Welder3DConfig> Flow { get; set; }

        private Welder3DSeq Seq { get; set; }

        public Welder3DView()
        {
            InitializeComponent();

            // In design mode the program's resources and the sequence are not available, so setup
            // stops after the designer layout.
            if (Program.IsDesignMode) return;

            Ralvero.VALVARIO.KMLib.Controls.Gui.Init(this);
            Ralvero.Common.UI.ControlMixIn.RefreshTabIndex(this);

            // Seq is null until Init runs, so disposal before Init must not call Term.
            this.Disposed += (sender, e) => Seq?.Term();

            this.blnCommEnable.FalseText = ResStr(2);
            this.blnCommEnable.TrueText = ResStr(3);
            this.lblCommEnable.Text = ResStr(4);
            this.lblAnimeSpeedPer.Text = ResStr(5);
            this.lblTimeTitle.Text = ResStr(6);

            this.toolTip1.SetToolTip(this.btnBridavelRun, ResStr(9));
        }

        private static string ResStr(int no) => Program.ResStr.Get(nameof(Welder3DView), no);

        public void Init(Ralvero.VALVARIO.KMLib.CutResults.CutResultSeq seq, Ralvero.VALVARIO.KMLib.CutResults.CutPaths.CutPathGraphConfig config)
        {
            this.Seq = new Welder3DSeq(seq);

            this.trcAnimeSpeedPer.Minimum = this.Seq.Config.AnimeSpeedPerRange.Min;
            this.trcAnimeSpeedPer.Maximum = this.Seq.Config.AnimeSpeedPerRange.Max;

            this.tmrRefresh.Enabled = false;
            // Overrides the designer's 10 ms interval; the timer only runs while the animation
            // plays.
            this.tmrRefresh.Interval = 1;

            this.Flow = new Ralvero.Common.UI.EditorFlow<Welder3DConfig>(this.Seq.Config);

            this.Flow.Add(() =>
            {
                // The later steps dereference Seq, so this check is placed first in the flow.
                if (this.Seq == null) this.Flow.Break();
            });

            this.Flow.Add(this.blnCommEnable, x => x.CommEnable);
            this.Flow.Add(this.trcAnimeSpeedPer, x => x.AnimeSpeedPer);

            this.Flow.Add(() =>
            {
                this.lblAnimeSpeedPerText.Text = ResStr(1).FormatStr(this.Seq.Config.AnimeSpeedPer);
                this.lpAnimeSpeed.Visible = this.blnCommEnable.Value;
                this.lpTime.Visible = this.blnCommEnable.Value;
                this.lpAnimation.Visible = this.blnCommEnable.Value;

                if (this.Visible) this._pickupLine.Active = this.blnCommEnable.Value;

                // The pickup cursor ends up active only when the view is visible and communication
                // is enabled in the config.
                this._pickupLine.Active = this.Visible && this.Seq.Config.CommEnable;

                this.btnAnimation.Image = this.Seq.IsRunning ? Ralvero.VALVARIO.KMV.Properties.Resources.Pause : Ralvero.VALVARIO.KMV.Properties.Resources.Play;
                this.lblTime.Text = this.Seq.Time.ToHHMMSS(false);
            });

            this.Flow.Add(() => this.trcAnimation.Minimum = 0);
            // Slider units are milliseconds, so a 100 s MaxTime gives a Maximum of 100000.
            this.Flow.Add(() => this.trcAnimation.Maximum = this.Seq.MaxTime.TotalMilliseconds.ToInt());
            // Integer division by 50: a Maximum of 100000 gives ticks every 2000 ms.
            this.Flow.Add(() => this.trcAnimation.TickFrequency = (this.trcAnimation.Maximum / 50).ToOver(1));

            // Only config-to-control writes the slider position, so the slider is never copied
            // back into the config.
            this.Flow.AddConfigToCtl(() => this.trcAnimation.Value = this.Seq.Time.TotalMilliseconds.ToInt());

            // The flow is created after the designer wired the editor events, so the editor
            // handlers skip it via Flow?. until Init sets it.
            this.editor.Update(false);
        }

        private void Welder3DView_Load(object sender, EventArgs e)
        {
            if (Program.IsDesignMode) return;

            this.ParentForm.Activated += ParentForm_Activated;
            this.ParentForm.Deactivate += ParentForm_Deactivate;
            this.ParentForm.Closed += ParentForm_Closed;
        }

        private void ParentForm_Activated(object sender, EventArgs e)
        {
            if (Program.IsDesignMode) return;
            // Re-applies the slider position when the form regains focus, so the sequence matches
            // what the slider shows.
            if (this.blnCommEnable.Value) this.Seek(TimeSpan.FromMilliseconds(this.trcAnimation.Value));
        }

        private void ParentForm_Closed(object sender, EventArgs e)
        {
            if (Program.IsDesignMode) return;
            // Detaches from the parent form so the closed form no longer calls into this view.
            this.ParentForm.Activated -= ParentForm_Activated;
            this.ParentForm.Deactivate -= ParentForm_Deactivate;
            this.ParentForm.Closed -= ParentForm_Closed;
        }

        private void ParentForm_Deactivate(object sender, EventArgs e)
        {
            if (Program.IsDesignMode) return;
            // TurnRun toggles, so it is called only when running; the next timer tick then sees
            // IsRunning false and stops the timer.
            if (this.Seq.IsRunning) this.Seq.TurnRun();
        }

        private void editor_ConfigToCtl(object sender, EventArgs e)
        {
            if (Program.IsDesignMode) return;
            this.Flow?.ConfigToCtl();
        }

        private void editor_CtlToConfig(object sender, EventArgs e)
        {
            if (Program.IsDesignMode) return;
            this.Flow?.CtlToConfig();
        }

        private void editor_Validate(object sender, EventArgs e)
        {
            if (Program.IsDesignMode) return;
            this.Seq?.Config?.Validate();
        }

        private void ctrl_Change(object sender, EventArgs e)
        {
            if (Program.IsDesignMode) return;
            this.editor.Update();
        }

        private void blnCommEnable_ValueChanged(object sender, EventArgs e)
        {
            this.editor.Update();
            // Turning communication on re-seeks to the current slider time so the sequence starts
            // in step with it.
            if (this.blnCommEnable.Value) this.Seek(TimeSpan.FromMilliseconds(this.trcAnimation.Value));
        }

        private void btnAnimation_Click(object sender, EventArgs e)
        {
            this.Seq.TurnRun();
            // Keeping the timer enabled exactly while running is what makes Seek ignore position
            // requests during playback.
            this.tmrRefresh.Enabled = this.Seq.IsRunning;

            this.editor.Update(false);
        }

        private void trcAnimation_Scroll(object sender, EventArgs e)
        {
            // The slider value is in milliseconds and is passed to the graph selection before the
            // sequence seek.
            this._cutGraph.Select(this.trcAnimation.Value.MSec());
            this.Seek(TimeSpan.FromMilliseconds(this.trcAnimation.Value));
        }

        private void tmrRefresh_Tick(object sender, EventArgs e)
        {
            this._cutGraph.Select(this.Seq.Time);
            this.editor.Update(false);

            // Once the sequence stops, one last update refreshes the play icon and time before the
            // timer is disabled.
            if (Ralvero.Common.Data.BoolMixIn.Not(this.Seq.IsRunning))
            {
                this.editor.Update(false);
                this.tmrRefresh.Enabled = false;
            }
        }

        #region KmLib.CutResults.ICutResultGraph members

        public void AttachCutGraphControl(Ralvero.VALVARIO.KMLib.CutResults.CutGraph cutGraph)
        {
            this._cutGraph = cutGraph;
            this._pickupLine = new Steema.TeeChart.Tools.CursorTool();
            this._cutGraph.Graph.Tools.Add(this._pickupLine);
            this._pickupLine.Active = false;
            this._pickupLine.Style = Steema.TeeChart.Tools.CursorToolStyles.Vertical;
            this._pickupLine.Pen.Color = Color.FromArgb(255, Color.DarkOrange);

            this._pickupLine.Change += this.cutGgraphPickpuLine_Change;
            this._cutGraph.GraphClick += this.cutGgraph_GraphClick;
        }

        private Ralvero.VALVARIO.KMLib.Work.ICutResult FirstResult => this.Seq.FirstResult;

        private void cutGgraph_GraphClick(object sender, Ralvero.VALVARIO.KMLib.CutResults.DateTimeEventArg e)
        {
            if (!this.Visible) return;

            // The click date is turned into an offset from the first result's begin date, the zero
            // of the animation time.
            TimeSpan time = e.Date - FirstResult.BeginDate;

            _pickupLine.XValue = time.ToDblForTChart();
            // Seeking from the cursor's XValue, not from time, makes the sequence use the same
            // value the cursor shows.
            this.Seek(_pickupLine.XValue.ToTimeSpanForTChart());
        }

        private void cutGgraphPickpuLine_Change(object sender, Steema.TeeChart.Tools.CursorChangeEventArgs e)
        {
            if (!this.Visible) return;
            this.Seek(this._pickupLine.XValue.ToTimeSpanForTChart());
        }

        private void Seek(TimeSpan time)
        {
            // During playback the timer drives the position, so seek requests only refresh the
            // display.
            if (!this.tmrRefresh.Enabled) this.Seq.Seek(time);
            this.editor.Update(false);
        }

        public Control ToolbarControl => this.pnlBridavelRun;

        /// <summary>
        /// This setter and the other empty ones accept the host's value and ignore it.
        /// </summary>
        public Ralvero.VALVARIO.KMLib.Work.CutResultTrendInfo TrendInfo { set { } }

        [System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)]
        [System.ComponentModel.Browsable(false)]
        public Ralvero.VALVARIO.KMLib.Mc.PrgSpan SelectedSpan { set { } }

        public string GraphName => ResStr(8);

        public List<string> ItemNames => new List<string>();

        public string SelectedItemName { set { } }

        public bool CanEditSetting => false;

        public void EditSetting() { }

        public bool CanEditScale => false;

        public Dictionary<string, Bitmap> GetImages() => new Dictionary<string, Bitmap>();

        bool Ralvero.VALVARIO.KMLib.CutResults.ICutResultGraph.Visible
        {
            get => this.Visible;
            set => this.Visible = value;
        }

        /// <summary>
        /// False when there is no first result; == true turns the null from ?. into false.
        /// </summary>
        public bool CanVisible => FirstResult?.MachineMajorType.IsWelderGroup() == true;

        public bool CanSave => false;

        public void Draw()
        {
            // Disabling the whole control while Bridavel starts blocks all input until the launch
            // finishes.
            this.btnBridavelRun.Enabled = this.Enabled = !this.BridavelStarting;
            this.editor.Update(false);
        }
        #endregion

        #region BridaVel

        private bool BridavelStarting { get; set; } = false;

        /// <summary>
        /// The finally block resets the flag and re-enables the control even if StartBridavelAsync
        /// throws.
        /// </summary>
        private async void btnBridavelRun_Click(object sender, EventArgs e)
        {
            try
            {
                this.BridavelStarting = true;
                this.Draw();

                await this.Seq.StartBridavelAsync(this.FindForm());
            }
            finally
            {
                this.BridavelStarting = false;
                this.Draw();
            }
        }

        #endregion
    }
}
