/*
 * A WinForms user control that shows cutting-program code in one or two code views on the left and
 * a switchable set of result graphs on the right of a splitter. The constructor builds the graph
 * list and restores the splitter ratio, and Init then binds everything to a result sequence. Draw
 * is the central refresh: it redraws the code views, shows only the graph whose name matches
 * GraphName, feeds it the selected spans and lays out panels for the detached windows. The graph
 * panel and the program panel can each be moved into a separate floating Form, and Draw rearranges
 * the rest around whichever is detached. The editor events move the graph and item choice between
 * the combo boxes and GraphName/GraphItemName.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data;
using System.Drawing;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using Ralvero.Common;
using Ralvero.Common.Data;
using Ralvero.Common.UI;
using Ralvero.VALVARIO.KMLib;
using Ralvero.VALVARIO.KMLib.Controls;
using Ralvero.VALVARIO.KMLib.CutResults;
using Ralvero.VALVARIO.KMLib.CutResults.CutPaths;
using Ralvero.VALVARIO.KMLib.Mc;
using Ralvero.VALVARIO.KMLib.Work;
using Ralvero.VALVARIO.KMV.Controls;
using Ralvero.VALVARIO.KMV.Welder3D;

namespace Ralvero.VALVARIO.KMV
{
    internal class CutPrgView : CutViewBase
    {
        public CutPrgView()
        {
            InitializeComponent();

            if (Program.IsDesignMode) { return; }

            Gui.Init(this);
            cutPathGraph.MainForm = Program.MainForm;

            toolTip1.SetToolTip(btnWindow, ResStr(3));
            toolTip1.SetToolTip(this.btnEdit, ResStr(4));
            toolTip1.SetToolTip(this.btnSave, ResStr(5));
            toolTip1.SetToolTip(this.btnPgWindow, ResStr(10));
            toolTip1.SetToolTip(this.btnPrgSplit, ResStr(11));

            this.Disposed += CutPrgView_Disposed;

            split.SplitterMoved += OnSplitterMoved;

            // The stored ratio falls back to 0.7 when it is not a valid number or is not positive.
            // For example, a client width of 1000 gives a splitter distance of 700.
            var ratio = Program.EditedConfig.AppValues.Get(this, "SplitterRatio", 0.7);
            if (!ratio.IsValue() || ratio <= 0d)
            {
                ratio = 0.7d;
            }

            split.SplitterDistance = (this.ClientSize.Width * ratio).Round(0).ToInt();

            // The order here matters: SelectedGraph takes the first graph whose GraphName matches,
            // and GraphNames lists names in this order.
            Graphs = new List<ICutResultGraph> {
                cutPathGraph,
                cutAccFft2DGraphs,
                cutAccFft3DGraphs,
                operationGraph,
                welder3DView
            };

            GraphName = "";
            GraphItemName = "";

            // Each graph's own toolbar is moved into the shared toolbar area and docked to fill
            // it; Draw later shows only the toolbar of the selected graph.
            foreach (var graph in Graphs) {
                if (graph.ToolbarControl != null) {
                    graph.ToolbarControl.Parent = linerPanelToolBarArea;
                    linerPanelToolBarArea.SetHorizontalDock(graph.ToolbarControl, LinerPanelHorizontalDock.Fill);
                }
            }

            // Index 0 of each list belongs to the left view and index 1 to the right view.
            // ResetOverrideMcSelection and the split highlight colouring rely on this pairing.
            ctrlArrayForPrgViews = new List<PrgCodeViewCtrl> { ctrlPrgView1, ctrlPrgView2 };
            cboArrayForPrgViews = new List<ComboBox> { cboSelectedMc1, cboSelectedMc2 };
        }

        private void OnSplitterMoved(object sender, SplitterEventArgs e)
        {
            SaveSplitterRatio();
        }

        private void SaveSplitterRatio()
        {
            double ratio =
                split.SplitterDistance.ToDbl() / this.ClientSize.Width.ToDbl();
            // The ratio is stored only when it differs from the saved one by at least 0.01, so
            // small drags do not rewrite the config. For example, saved 0.70 and new 0.705 is
            // skipped, while new 0.72 is stored.
            if (ratio.IsValue() && ratio > 0 &&
                (ratio - Program.EditedConfig.AppValues.Get(this, "SplitterRatio", 0.7d)).Abs() >= 0.01d)
            {
                Program.EditedConfig.AppValues.Set(this, "SplitterRatio", ratio);
            }
        }

        /// <summary>
        /// Forwards the shared cut graph control to every graph in the list.
        /// </summary>
        public void AttachCutGraphControl(CutGraph cutGraph)
        {
            foreach (ICutResultGraph graph in Graphs)
            {
                graph.AttachCutGraphControl(cutGraph);
            }
        }

        /// <summary>
        /// Removes the handlers that the constructor added.
        /// </summary>
        private void CutPrgView_Disposed(object sender, System.EventArgs e)
        {
            this.Disposed -= CutPrgView_Disposed;
            split.SplitterMoved -= OnSplitterMoved;
        }

        /// <summary>
        /// Fixed in the constructor; the members of this list are the only graphs that Draw,
        /// InitGraphs and SetTrendInfo touch.
        /// </summary>
        List<ICutResultGraph> Graphs { get; }
        /// <summary>
        /// Set from the combos in editor_CtlToConfig and coerced in editor_Validate; Draw uses it
        /// to choose the visible graph.
        /// </summary>
        string GraphName { get; set; }
        string GraphItemName { get; set; }

        /// <summary>
        /// When split, the spans of both views are concatenated, left view first; otherwise only
        /// the first view counts. Gives null in design mode.
        /// </summary>
        List<PrgSpan> SelectedAllSpans =>
            Program.IsDesignMode ? null :
            (NowPrgViewSplit ? ctrlArrayForPrgViews.SelectMany(x => x.SelectedAllSpans).ToList() :
                ctrlArrayForPrgViews.First().SelectedAllSpans);

        /// <summary>
        /// Returns 0 when there is no result, no current path or no statistics for the trend.
        /// </summary>
        public override double GetMaxValue(CutResultTrendInfo info) =>
            Result == null ? 0 :
                CurrentPath?.GetStatics(info)?.Max ?? 0;

        List<PrgCodeViewCtrl> ctrlArrayForPrgViews { get; }
        List<ComboBox> cboArrayForPrgViews { get; }

        /// <summary>
        /// True while the second code view is shown. The split button toggles it, and
        /// Seq_SelectedMcChanged can switch it on.
        /// </summary>
        bool NowPrgViewSplit;

        /// <summary>
        /// Must run before Draw can do useful work. It stores the sequence, wires both code views
        /// and the graphs, and records the default parents of the panels that can be detached.
        /// ParentForm is dereferenced here, so the control must already be on a form.
        /// </summary>
        public override void Init(CutResultSeq seq)
        {
            Seq = seq;
            Seq.SelectedMcChanged += Seq_SelectedMcChanged;

            Color splitRightColor = Color.Green;

            ctrlArrayForPrgViews.ForEach(ctrlPrg => {
                ctrlPrg.Init(Seq);
                ctrlPrg.SelectionChange += Draw;
                // Without a split, only the view that raised the event supplies highlights. With a
                // split, the highlights of both views are merged: the left view keeps the default
                // colour (null) and the right view uses the same green as its selection colour.
                ctrlPrg.HighLightChange += (sd, ev) => {
                    if (!NowPrgViewSplit) {
                        SetHighLights(ctrlPrg.HighLights.ToList());
                    } else {
                        List<(IDateTimeRange dates, Color? newColor)> dateAndColors = new List<(IDateTimeRange dates, Color? newColor)>();

                        ctrlArrayForPrgViews.ToArray().ForEach((int index, PrgCodeViewCtrl ctl) => {
                            dateAndColors.AddRange(
                                ctl.HighLights.Select(x =>
                                (x, index == 0 ? (Color?)null : splitRightColor))
                                );
                        });

                        SetHighLightsWithColors(dateAndColors);
                    }
                };
            });

            ctrlPrgView2.SetSelectionBackColor(splitRightColor);

            InitGraphs();

            // Remembered so that closing a floating window can put each panel back where the
            // designer placed it.
            DefaultGraphParent = pnlGraphs.Parent;
            DefaultPrgParent = pnlPgWindowableArea.Parent;

            this.ParentForm.FormClosed += CtrlClose;
            this.ParentForm.Deactivate += ParentForm_Deactivate;
            cutPathGraph.WorkEditingModeChanged += (_, _2) => DrawToolBar();

            // The code views must have machine choices before the first Draw.
            editor.Update(false);
            ResetOverrideMcSelection();
            Draw();
        }

        private void Seq_SelectedMcChanged(object sender, System.EventArgs e)
        {
            // Because of |=, this switches split view on only when two or more machines are
            // selected and the count has changed. It never switches it off. For example, going
            // from 1 to 2 machines turns the split on, while going back from 2 to 1 leaves it on.
            NowPrgViewSplit |= (Seq.Mcs.Count >= 2 && PrevMcSelectedCount != Seq.Mcs.Count);
            PrevMcSelectedCount = Seq.Mcs.Count;

            // Old highlights are cleared, the machine combos and graphs are rebuilt for the new
            // selection, and only then is the view redrawn.
            ClearHighlight();
            ResetOverrideMcSelection();
            InitGraphs();
            Draw();
        }

        void ClearHighlight()
        {
            foreach (var ctrlPrg in ctrlArrayForPrgViews)
            {
                ctrlPrg.ResetHighLight();
            }
        }

        void InitGraphs()
        {
            foreach (var graph in this.Graphs)
            {
                graph.Init(Seq, Program.EditedConfig.CutPathGraph);
            }
        }

        /// <summary>
        /// The machine count from the last selection change; it starts at 0.
        /// </summary>
        int PrevMcSelectedCount;

        /// <summary>
        /// The handlers are detached while the combos are refilled so that setting SelectedIndex
        /// does not also fire them. Each view is given its machine directly, and the handlers are
        /// attached again at the end.
        /// </summary>
        void ResetOverrideMcSelection()
        {
            cboSelectedMc1.SelectedIndexChanged -= OverrideMcSelection1_SelectedIndex_Changed;
            cboSelectedMc2.SelectedIndexChanged -= OverrideMcSelection2_SelectedIndex_Changed;

            int startIndex = Seq.SelectedMcIndex;

            foreach (var (ctrlPrg, cboSelectedMc) in (ctrlArrayForPrgViews, cboArrayForPrgViews)) {
                ctrlPrg.OverrideMcSelectionClearAndRedraw();
                cboSelectedMc.Items.Set(Seq.Mcs.Indexes().ToList(), (i) => Seq.Mcs[i].Result.Mc.Name);
                cboSelectedMc.SelectedIndex = startIndex;
                ctrlPrg.OverrideMcSelectionChange(Seq.Mcs[cboSelectedMc.SelectedIndex]);

                // Each following view gets the next machine, wrapping around. For example, with 3
                // machines and SelectedMcIndex 2, the left view shows machine 2 and the right view
                // shows machine 0.
                startIndex = (startIndex + 1) % Seq.Mcs.Count;
            }

            cboSelectedMc1.SelectedIndexChanged += OverrideMcSelection1_SelectedIndex_Changed;
            cboSelectedMc2.SelectedIndexChanged += OverrideMcSelection2_SelectedIndex_Changed;
        }

        private void OverrideMcSelection1_SelectedIndex_Changed(object sender, System.EventArgs e)
        {
            ctrlPrgView1.OverrideMcSelectionChange(Seq.Mcs[cboSelectedMc1.SelectedIndex]);
        }

        private void OverrideMcSelection2_SelectedIndex_Changed(object sender, EventArgs e)
        {
            ctrlPrgView2.OverrideMcSelectionChange(Seq.Mcs[cboSelectedMc2.SelectedIndex]);
        }

        /// <summary>
        /// Toggles the second code view and rebinds the machine choices before redrawing.
        /// </summary>
        private void btnPrgSplit_Click(object sender, EventArgs e)
        {
            this.NowPrgViewSplit = !this.NowPrgViewSplit;
            ResetOverrideMcSelection();
            Draw();
        }

        /// <summary>
        /// Closes a detached graph window whenever the parent form loses activation.
        /// </summary>
        private void ParentForm_Deactivate(object sender, System.EventArgs e)
        {
            this.GraphFrm?.Close();
        }

        /// <summary>
        /// Where pnlGraphs goes back to when its floating window closes or when Draw restores the
        /// docked layout.
        /// </summary>
        public Control DefaultGraphParent { get; set; }
        Control DefaultPrgParent { get; set; }

        void Draw(object sender, System.EventArgs e)
        {
            Draw();
        }

        /// <summary>
        /// Passes the selection to both code views.
        /// </summary>
        public override void Select(DateTime date)
        {
            ctrlArrayForPrgViews.ForEach(x => x.Select(date));
        }

        public void Select(int toolNo, int blockNo)
        {
            ctrlArrayForPrgViews.ForEach(x => x.Select(toolNo, blockNo));
        }

        /// <summary>
        /// Does nothing until a result exists. The code views are skipped while any of them reports
        /// a span selection change in progress.
        /// </summary>
        public void Draw()
        {
            if (Result == null) { return; }

            if (!ctrlArrayForPrgViews.Any(x => x.DoSpanSelectionChange)) {
                ctrlArrayForPrgViews.ForEach(x => x.Draw());
            }


            DrawToolBar();

            foreach (var graph in Graphs)
            {
                graph.Visible = (graph.GraphName == GraphName);
            }
            SelectedGraph.SelectedItemName = GraphItemName;

            // The graph gets the first selected span, or a new empty PrgSpan when nothing is
            // selected.
            SelectedGraph.SelectedSpan = SelectedAllSpans.FirstOrDefault(new PrgSpan());
            SelectedGraph.Draw();

            foreach (var graph in Graphs)
            {
                if (graph.ToolbarControl != null)
                {
                    graph.ToolbarControl.Visible = (graph == SelectedGraph);
                }
            }


            splitPrg.Panel2Collapsed = !NowPrgViewSplit;
            // The machine combos appear only in split view with more than one machine.
            cboSelectedMc1.Visible = cboSelectedMc2.Visible = NowPrgViewSplit && Seq.Mcs.Count() > 1;


            cboSelectedMc1.Enabled = false;

            // False only when both the graph panel and the program panel are in floating windows.
            InnerVisible = GraphFrm == null || ProgramFrm == null;

            // Only the graph is detached, so the program panel is moved out of the splitter to
            // fill this control. Only the program is detached, so the graphs are parented directly
            // to this control. Otherwise, each panel that is not detached returns to its place in
            // the splitter.
            if (GraphFrm != null && ProgramFrm == null)
            {
                split.Visible = false;
                pnlPgMain.Visible = true;
                SetPnlPgMainParent(this);
                GraphFrm.Text = GraphName;
            }
            else if (GraphFrm == null && ProgramFrm != null)
            {
                split.Visible = false;
                pnlPgMain.Visible = false;
                pnlGraphs.Parent = this;
            }
            else
            {
                if (ProgramFrm == null)
                {
                    split.Visible = true;
                    pnlPgMain.Visible = true;
                    SetPnlPgMainParent(split.Panel1);
                }
                if (GraphFrm == null)
                {
                    split.Visible = true;
                    pnlGraphs.Parent = DefaultGraphParent;
                }
            }

            SetWindowBtnImg();
            OnDrawChange();
        }

        /// <summary>
        /// Skips the work when the parent is unchanged. Focus is moved to the zero-size btnDummy
        /// first, so it is not left on a control inside the panel while the panel is moved.
        /// </summary>
        private void SetPnlPgMainParent(Control parent)
        {
            if (pnlPgMain.Parent == parent) { return; }

            this.btnDummy.Focus();
            this.pnlPgMain.Parent = parent;
        }

        public bool InnerVisible { get; set; }

        /// <summary>
        /// Enables each toolbar button from the capabilities of the selected graph. It is also
        /// re-run when the path graph's work-editing mode changes.
        /// </summary>
        void DrawToolBar()
        {
            btnSave.Enabled = SelectedGraph.CanSave;
            btnEdit.Enabled = SelectedGraph.CanEditSetting ||
                              SelectedGraph.CanEditScale;
        }

        /// <summary>
        /// The button shows the close image while the graph window is open and the window image
        /// otherwise.
        /// </summary>
        void SetWindowBtnImg()
        {
            this.btnWindow.EnabledImage = null;
            this.btnWindow.DisabledImage = null;

            this.btnWindow.Image = this.GraphFrm == null ? Properties.Resources.Window : Properties.Resources.WindowClose;
            this.btnWindow.Init();
        }

        /// <summary>
        /// Null when no graph matches GraphName.
        /// </summary>
        ICutResultGraph SelectedGraph => Graphs.FirstOrDefault(x => x.GraphName == GraphName, null);

        private void btnEdit_Click(object sender, System.EventArgs e)
        {
            SelectedGraph.EditSetting();
            editor.Update(false);
        }

        /// <summary>
        /// Proposes a file name built from the document path and the current date and time. Each
        /// image from the graph is saved beside it with its key added, so "out.png" with key "XY"
        /// becomes "out_XY.png". The DisposableManager disposes every image when the method ends.
        /// </summary>
        private void btnSave_Click(object sender, System.EventArgs e)
        {
            string path = Utils.SelectWriteFile(this, "png", $"{Program.DocPath}\\{DateTime.Now.ToYYMMDD(true)}_{DateTime.Now.ToHHMMSS(true)}.png");
            if (path.IsNullOrEmpty()) { return; }

            var imgs = SelectedGraph.GetImages();
            using var disposeMgr = new DisposableManager();
            disposeMgr.AddRange(imgs.Values);

            foreach (var pair in imgs)
            {
                string newPath = $"{Path.GetDirectoryName(path)}\\{Path.GetFileNameWithoutExtension(path)}_{pair.Key}{Path.GetExtension(path)}";

                pair.Value.Save(newPath);                
            }
        }

        private void editor_ConfigToCtl(object sender, EventArgs e)
        {
            // The graph combo is hidden when there are fewer than two visible graphs, and the item
            // combo is hidden when the selected graph has no items. The item combo is sized to its
            // widest item plus 30 pixels.
            cboGraphName.Visible = GraphNames.Count >= 2;
            cboGraphName.Items.Set(GraphNames);
            cboGraphName.SelectItem(GraphName);

            cboGraphItemName.Visible = SelectedGraph.ItemNames.Count >= 1;
            cboGraphItemName.Items.Set(SelectedGraph.ItemNames);
            cboGraphItemName.SelectItem(GraphItemName);

            cboGraphItemName.Width = cboGraphItemName.Font.MaxPreferredWidth(SelectedGraph.ItemNames) + 30;

            Draw();
        }

        private void CtrlClose(object sender, EventArgs e)
        {
            this.GraphFrm?.Close();
            this.ParentForm.FormClosed -= CtrlClose;
        }

        private void editor_CtlToConfig(object sender, EventArgs e)
        {
            GraphName = cboGraphName.SelectedItem<string>();
            GraphItemName = cboGraphItemName.SelectedItem<string>();
        }

        /// <summary>
        /// The graph name is corrected first because SelectedGraph, which supplies the item list
        /// for the second line, depends on it.
        /// </summary>
        private void editor_Validate(object sender, System.EventArgs e)
        {
            GraphName = GraphNames.ValidateValue(GraphName);
            GraphItemName = SelectedGraph.ItemNames.ValidateValue(GraphItemName);
        }

        /// <summary>
        /// Both graph combos are wired here, so any pick goes through the editor cycle.
        /// </summary>
        private void ctl_Change(object s, EventArgs e)
        {
            editor.Update();
        }

        /// <summary>
        /// Only graphs that report CanVisible can be chosen.
        /// </summary>
        private List<string> GraphNames => Graphs.Where(x => x.CanVisible).Select(x => x.GraphName).ToList();

        static string ResStr(int no)
        {
            return Program.ResStr.Get(nameof(CutPrgView), no);
        }

        /// <summary>
        /// Pushes the same trend to every graph, then redraws.
        /// </summary>
        public void SetTrendInfo(CutResultTrendInfo info)
        {
            foreach (ICutResultGraph graph in Graphs)
            {
                graph.TrendInfo = info;
            }

            Draw();
        }


        private void btnWindow_Click(object sender, EventArgs e)
        {
            // The graph window is as wide as the smaller side of the parent form and three
            // quarters as tall. For example, a 1200×800 parent gives an 800×600 window.
            int size = Math.Min(this.ParentForm.Width, this.ParentForm.Height);

            if (GraphFrm == null)
            {
                var frm = new Form {
                    BackColor = this.BackColor,
                    ShowIcon = false,
                    StartPosition = FormStartPosition.CenterScreen,
                    Owner = this.ParentForm,   // 親からテーマを継承させるため
                    Width = size,
                    Height = size * 3 / 4,
                    Font = this.Font,
                    MaximizeBox = true
                };
                this.pnlGraphs.Parent = frm;
                cutPathGraph.IsSeparatedWindow = true;
                frm.Show();

                // On close, the panel is returned to its default parent and GraphFrm is cleared,
                // so the next click opens a new window. Closing from the else branch also runs
                // this handler.
                frm.FormClosed += (a, b) => {
                    this.pnlGraphs.Parent = DefaultGraphParent;
                    cutPathGraph.IsSeparatedWindow = false;
                    GraphFrm = null;

                    Draw();
                };

                GraphFrm = frm;
            }
            else
            {
                GraphFrm.Close();
            }

            Draw();
        }

        /// <summary>
        /// Each is non-null only while its panel is in a floating window; Draw reads both to decide
        /// the layout.
        /// </summary>
        Form GraphFrm { get; set; }
        Form ProgramFrm { get; set; }

        /// <summary>
        /// Moves the program area into a square window. The window button sits inside that area, so
        /// it is hidden while detached and shown again when the window closes.
        /// </summary>
        private void btnPgWindow_Click(object sender, EventArgs e)
        {
            int size = Math.Min(this.ParentForm.Width, this.ParentForm.Height);

            if (ProgramFrm == null) {
                var frm = new Form {
                    BackColor = this.BackColor,
                    ShowIcon = false,
                    StartPosition = FormStartPosition.CenterScreen,
                    Owner = this.ParentForm,   // 親からテーマを継承させるため
                    Width = size,
                    Height = size,
                    Font = this.Font,
                    MaximizeBox = true
                };
                this.pnlPgWindowableArea.Parent = frm;
                btnPgWindow.Visible = false;
                frm.Show();

                frm.FormClosed += (a, b) => {
                    this.pnlPgWindowableArea.Parent = DefaultPrgParent;
                    btnPgWindow.Visible = true;

                    ProgramFrm = null;

                    Draw();
                };

                ProgramFrm = frm;
            } else {
                ProgramFrm.Close();
                ProgramFrm = null;
            }

            Draw();
        }

        /// <summary>
        /// Returns copies of the spans selected in the left view only, each cast to PrgSpan.
        /// </summary>
        public List<PrgSpan> GetSelectedSpans1() {
            return
                ctrlPrgView1.SelectedSpans.ToList(x => x.CloneAndCast<PrgSpan>())
                ;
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
        /// Builds the layout. The outer splitter holds the program panel on the left and the graph
        /// panel on the right. The inner splitter holds the two code views, each with its machine
        /// combo. The graph panel stacks the five graphs under a toolbar.
        /// </summary>
        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(CutPrgView));
            this.ctrlPrgView1 = new PrgCodeViewCtrl();
            this.split = new KmSplitContainer();
            this.pnlPgMain = new Panel();
            this.pnlPgWindowableArea = new Panel();
            this.pnlPg = new Panel();
            this.splitPrg = new KmSplitContainer();
            this.lpPrgMenu1 = new LinerPanel();
            this.lpPrgMenuRight1 = new LinerPanel();
            this.cboSelectedMc1 = new ComboBox();
            this.btnPrgSplit = new KmButton();
            this.btnPgWindow = new KmButton();
            this.ctrlPrgView2 = new PrgCodeViewCtrl();
            this.plPrgMenuRight2 = new LinerPanel();
            this.cboSelectedMc2 = new ComboBox();
            this.pnlGraphs = new Panel();
            this.operationGraph = new OperationGraph();
            this.cutPathGraph = new CutPathGraphs();
            this.cutAccFft2DGraphs = new CutAccFft2DGraphs();
            this.cutAccFft3DGraphs = new CutAccFft3DGraphs();
            this.welder3DView = new Welder3DView();
            this.panel2 = new Panel();
            this.linerPanelToolBar = new LinerPanel();
            this.linerPanelToolBarArea = new LinerPanel();
            this.cboGraphItemName = new ComboBox();
            this.cboGraphName = new ComboBox();
            this.panel3 = new Panel();
            this.btnWindow = new KmButton();
            this.btnEdit = new KmButton();
            this.btnSave = new KmButton();
            this.btnDummy = new Button();
            this.editor = new Editor(this.components);
            this.toolTip1 = new ToolTip(this.components);
            ((System.ComponentModel.ISupportInitialize)(this.split)).BeginInit();
            this.split.Panel1.SuspendLayout();
            this.split.Panel2.SuspendLayout();
            this.split.SuspendLayout();
            this.pnlPgMain.SuspendLayout();
            this.pnlPgWindowableArea.SuspendLayout();
            this.pnlPg.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.splitPrg)).BeginInit();
            this.splitPrg.Panel1.SuspendLayout();
            this.splitPrg.Panel2.SuspendLayout();
            this.splitPrg.SuspendLayout();
            this.lpPrgMenu1.SuspendLayout();
            this.lpPrgMenuRight1.SuspendLayout();
            this.plPrgMenuRight2.SuspendLayout();
            this.pnlGraphs.SuspendLayout();
            this.linerPanelToolBar.SuspendLayout();
            this.SuspendLayout();
            // 
            // ctrlPrgView1
            // 
            this.ctrlPrgView1.CodeSelectEnabled = true;
            this.ctrlPrgView1.Dock = DockStyle.Fill;
            this.ctrlPrgView1.EnableMultiSelect = false;
            this.ctrlPrgView1.Location = new Point(0, 34);
            this.ctrlPrgView1.Name = "ctrlPrgView1";
            this.ctrlPrgView1.PgComboEnabled = true;
            this.ctrlPrgView1.Size = new Size(390, 266);
            this.ctrlPrgView1.TabIndex = 17;
            // 
            // split
            // 
            this.split.BackColor = SystemColors.Control;
            this.split.CanExpand = false;
            this.split.Dock = DockStyle.Fill;
            this.split.Location = new Point(0, 0);
            this.split.MouseOverSplitterColor = Color.Empty;
            this.split.Name = "split";
            this.split.Panel1.Controls.Add(this.pnlPgMain);
            this.split.Panel1MinSize = 50;
            this.split.Panel2.Controls.Add(this.pnlGraphs);
            this.split.Panel2MinSize = 50;
            this.split.Size = new Size(1280, 300);
            this.split.SplitterDistance = 799;
            this.split.SplitterWidth = 10;
            this.split.TabIndex = 18;
            this.split.TabStop = false;
            // 
            // pnlPgMain
            // 
            this.pnlPgMain.Controls.Add(this.pnlPgWindowableArea);
            this.pnlPgMain.Dock = DockStyle.Fill;
            this.pnlPgMain.Location = new Point(0, 0);
            this.pnlPgMain.Name = "pnlPgMain";
            this.pnlPgMain.Size = new Size(799, 300);
            this.pnlPgMain.TabIndex = 0;
            // 
            // pnlPgWindowableArea
            // 
            this.pnlPgWindowableArea.Controls.Add(this.pnlPg);
            this.pnlPgWindowableArea.Dock = DockStyle.Fill;
            this.pnlPgWindowableArea.Location = new Point(0, 0);
            this.pnlPgWindowableArea.Margin = new Padding(0);
            this.pnlPgWindowableArea.Name = "pnlPgWindowableArea";
            this.pnlPgWindowableArea.Size = new Size(799, 300);
            this.pnlPgWindowableArea.TabIndex = 9;
            // 
            // pnlPg
            // 
            this.pnlPg.Controls.Add(this.splitPrg);
            this.pnlPg.Dock = DockStyle.Fill;
            this.pnlPg.Location = new Point(0, 0);
            this.pnlPg.Name = "pnlPg";
            this.pnlPg.Size = new Size(799, 300);
            this.pnlPg.TabIndex = 19;
            // 
            // splitPrg
            // 
            this.splitPrg.BackColor = SystemColors.Control;
            this.splitPrg.CanExpand = false;
            this.splitPrg.Dock = DockStyle.Fill;
            this.splitPrg.Location = new Point(0, 0);
            this.splitPrg.MouseOverSplitterColor = Color.Empty;
            this.splitPrg.Name = "splitPrg";
            this.splitPrg.Panel1.Controls.Add(this.ctrlPrgView1);
            this.splitPrg.Panel1.Controls.Add(this.lpPrgMenu1);
            this.splitPrg.Panel1MinSize = 0;
            this.splitPrg.Panel2.Controls.Add(this.ctrlPrgView2);
            this.splitPrg.Panel2.Controls.Add(this.plPrgMenuRight2);
            this.splitPrg.Panel2MinSize = 0;
            this.splitPrg.Size = new Size(799, 300);
            this.splitPrg.SplitterDistance = 390;
            this.splitPrg.SplitterWidth = 10;
            this.splitPrg.TabIndex = 19;
            this.splitPrg.TabStop = false;
            // 
            // lpPrgMenu1
            // 
            this.lpPrgMenu1.BackColor = SystemColors.ControlLightLight;
            this.lpPrgMenu1.Controls.Add(this.lpPrgMenuRight1);
            this.lpPrgMenu1.Controls.Add(this.btnPrgSplit);
            this.lpPrgMenu1.Controls.Add(this.btnPgWindow);
            this.lpPrgMenu1.Dock = DockStyle.Top;
            this.lpPrgMenu1.Header.FontSize = 0F;
            this.lpPrgMenu1.Header.ForeColor = SystemColors.ControlText;
            this.lpPrgMenu1.Header.Padding = new Padding(0, 0, 4, 0);
            this.lpPrgMenu1.Header.Text = "";
            this.lpPrgMenu1.Header.TextAlign = ContentAlignment.MiddleLeft;
            this.lpPrgMenu1.Header.Visible = false;
            this.lpPrgMenu1.Header.Width = 150;
            this.lpPrgMenu1.Location = new Point(0, 0);
            this.lpPrgMenu1.Name = "lpPrgMenu1";
            this.lpPrgMenu1.Size = new Size(390, 34);
            this.lpPrgMenu1.TabIndex = 18;
            this.lpPrgMenu1.UnderlineColor = SystemColors.ControlDark;
            this.lpPrgMenu1.UnderlineVisible = false;
            // 
            // lpPrgMenuRight1
            // 
            this.lpPrgMenuRight1.BackColor = SystemColors.ControlLightLight;
            this.lpPrgMenuRight1.Controls.Add(this.cboSelectedMc1);
            this.lpPrgMenuRight1.Font = new Font("MS UI Gothic", 9F);
            this.lpPrgMenuRight1.Header.FontSize = 0F;
            this.lpPrgMenuRight1.Header.ForeColor = SystemColors.ControlText;
            this.lpPrgMenuRight1.Header.Padding = new Padding(0, 0, 4, 0);
            this.lpPrgMenuRight1.Header.Text = "";
            this.lpPrgMenuRight1.Header.TextAlign = ContentAlignment.MiddleLeft;
            this.lpPrgMenuRight1.Header.Visible = false;
            this.lpPrgMenuRight1.Header.Width = 150;
            this.lpPrgMenu1.SetHorizontalDock(this.lpPrgMenuRight1, LinerPanelHorizontalDock.Fill);
            this.lpPrgMenuRight1.Location = new Point(72, 0);
            this.lpPrgMenuRight1.Margin = new Padding(3, 10, 3, 3);
            this.lpPrgMenuRight1.Name = "lpPrgMenuRight1";
            this.lpPrgMenuRight1.Size = new Size(318, 34);
            this.lpPrgMenuRight1.TabIndex = 19;
            this.lpPrgMenuRight1.UnderlineColor = SystemColors.ControlDark;
            this.lpPrgMenuRight1.UnderlineVisible = false;
            this.lpPrgMenu1.SetVerticalDock(this.lpPrgMenuRight1, LinerPanelVerticalDock.Fill);
            // 
            // cboSelectedMc1
            // 
            this.cboSelectedMc1.DropDownStyle = ComboBoxStyle.DropDownList;
            this.cboSelectedMc1.DropDownWidth = 250;
            this.cboSelectedMc1.Font = new Font("MS UI Gothic", 9F);
            this.cboSelectedMc1.FormattingEnabled = true;
            this.lpPrgMenuRight1.SetHorizontalDock(this.cboSelectedMc1, LinerPanelHorizontalDock.Right);
            this.cboSelectedMc1.Location = new Point(68, 7);
            this.cboSelectedMc1.Name = "cboSelectedMc1";
            this.cboSelectedMc1.Size = new Size(250, 20);
            this.cboSelectedMc1.TabIndex = 7;
            this.lpPrgMenuRight1.SetVerticalDock(this.cboSelectedMc1, LinerPanelVerticalDock.Center);
            // 
            // btnPrgSplit
            // 
            this.btnPrgSplit.BackColor = Color.Transparent;
            this.btnPrgSplit.BackgroundImage = ((Image)(resources.GetObject("btnPrgSplit.BackgroundImage")));
            this.btnPrgSplit.BackgroundImageLayout = ImageLayout.Stretch;
            this.btnPrgSplit.BackgroundSize = 0;
            this.btnPrgSplit.DisabledImage = null;
            this.btnPrgSplit.EnabledImage = null;
            this.btnPrgSplit.FillColor = Color.Transparent;
            this.btnPrgSplit.FillColor2 = Color.Transparent;
            this.btnPrgSplit.FlatAppearance.BorderSize = 0;
            this.btnPrgSplit.FlatStyle = FlatStyle.Flat;
            this.lpPrgMenu1.SetHorizontalDock(this.btnPrgSplit, LinerPanelHorizontalDock.Left);
            this.btnPrgSplit.Image = Properties.Resources.SpliVview20;
            this.btnPrgSplit.Location = new Point(36, 0);
            this.btnPrgSplit.Name = "btnPrgSplit";
            this.btnPrgSplit.Size = new Size(36, 34);
            this.btnPrgSplit.Style = ButtonStyle.Normal;
            this.btnPrgSplit.TabIndex = 20;
            this.toolTip1.SetToolTip(this.btnPrgSplit, "||プログラム２分割表示||");
            this.btnPrgSplit.UseVisualStyleBackColor = false;
            this.lpPrgMenu1.SetVerticalDock(this.btnPrgSplit, LinerPanelVerticalDock.Fill);
            this.btnPrgSplit.Click += new EventHandler(this.btnPrgSplit_Click);
            // 
            // btnPgWindow
            // 
            this.btnPgWindow.BackColor = Color.Transparent;
            this.btnPgWindow.BackgroundImage = ((Image)(resources.GetObject("btnPgWindow.BackgroundImage")));
            this.btnPgWindow.BackgroundImageLayout = ImageLayout.Stretch;
            this.btnPgWindow.BackgroundSize = 0;
            this.btnPgWindow.DisabledImage = null;
            this.btnPgWindow.EnabledImage = null;
            this.btnPgWindow.FillColor = Color.Transparent;
            this.btnPgWindow.FillColor2 = Color.Transparent;
            this.btnPgWindow.FlatAppearance.BorderSize = 0;
            this.btnPgWindow.FlatStyle = FlatStyle.Flat;
            this.lpPrgMenu1.SetHorizontalDock(this.btnPgWindow, LinerPanelHorizontalDock.Left);
            this.btnPgWindow.Image = ((Image)(resources.GetObject("btnPgWindow.Image")));
            this.btnPgWindow.Location = new Point(0, 0);
            this.btnPgWindow.Name = "btnPgWindow";
            this.btnPgWindow.Size = new Size(36, 34);
            this.btnPgWindow.Style = ButtonStyle.Normal;
            this.btnPgWindow.TabIndex = 6;
            this.toolTip1.SetToolTip(this.btnPgWindow, "||ウィンドウ化||");
            this.btnPgWindow.UseVisualStyleBackColor = false;
            this.lpPrgMenu1.SetVerticalDock(this.btnPgWindow, LinerPanelVerticalDock.Fill);
            this.btnPgWindow.Click += new EventHandler(this.btnPgWindow_Click);
            // 
            // ctrlPrgView2
            // 
            this.ctrlPrgView2.CodeSelectEnabled = true;
            this.ctrlPrgView2.Dock = DockStyle.Fill;
            this.ctrlPrgView2.EnableMultiSelect = false;
            this.ctrlPrgView2.Location = new Point(0, 34);
            this.ctrlPrgView2.Name = "ctrlPrgView2";
            this.ctrlPrgView2.PgComboEnabled = true;
            this.ctrlPrgView2.Size = new Size(399, 266);
            this.ctrlPrgView2.TabIndex = 18;
            // 
            // plPrgMenuRight2
            // 
            this.plPrgMenuRight2.BackColor = SystemColors.ControlLightLight;
            this.plPrgMenuRight2.Controls.Add(this.cboSelectedMc2);
            this.plPrgMenuRight2.Dock = DockStyle.Top;
            this.plPrgMenuRight2.Header.FontSize = 0F;
            this.plPrgMenuRight2.Header.ForeColor = SystemColors.ControlText;
            this.plPrgMenuRight2.Header.Padding = new Padding(0, 0, 4, 0);
            this.plPrgMenuRight2.Header.Text = "";
            this.plPrgMenuRight2.Header.TextAlign = ContentAlignment.MiddleLeft;
            this.plPrgMenuRight2.Header.Visible = false;
            this.plPrgMenuRight2.Header.Width = 150;
            this.plPrgMenuRight2.Location = new Point(0, 0);
            this.plPrgMenuRight2.Name = "plPrgMenuRight2";
            this.plPrgMenuRight2.Size = new Size(399, 34);
            this.plPrgMenuRight2.TabIndex = 19;
            this.plPrgMenuRight2.UnderlineColor = SystemColors.ControlDark;
            this.plPrgMenuRight2.UnderlineVisible = false;
            // 
            // cboSelectedMc2
            // 
            this.cboSelectedMc2.DropDownStyle = ComboBoxStyle.DropDownList;
            this.cboSelectedMc2.Font = new Font("MS UI Gothic", 9F);
            this.cboSelectedMc2.FormattingEnabled = true;
            this.plPrgMenuRight2.SetHorizontalDock(this.cboSelectedMc2, LinerPanelHorizontalDock.Right);
            this.cboSelectedMc2.Location = new Point(149, 7);
            this.cboSelectedMc2.Name = "cboSelectedMc2";
            this.cboSelectedMc2.Size = new Size(250, 20);
            this.cboSelectedMc2.TabIndex = 8;
            this.plPrgMenuRight2.SetVerticalDock(this.cboSelectedMc2, LinerPanelVerticalDock.Center);
            // 
            // pnlGraphs
            // 
            this.pnlGraphs.Controls.Add(this.operationGraph);
            this.pnlGraphs.Controls.Add(this.cutPathGraph);
            this.pnlGraphs.Controls.Add(this.cutAccFft2DGraphs);
            this.pnlGraphs.Controls.Add(this.cutAccFft3DGraphs);
            this.pnlGraphs.Controls.Add(this.welder3DView);
            this.pnlGraphs.Controls.Add(this.panel2);
            this.pnlGraphs.Controls.Add(this.linerPanelToolBar);
            this.pnlGraphs.Dock = DockStyle.Fill;
            this.pnlGraphs.Location = new Point(0, 0);
            this.pnlGraphs.Name = "pnlGraphs";
            this.pnlGraphs.Size = new Size(471, 300);
            this.pnlGraphs.TabIndex = 1;
            // 
            // operationGraph
            // 
            this.operationGraph.Dock = DockStyle.Fill;
            this.operationGraph.Font = new Font("MS UI Gothic", 12F, FontStyle.Regular, GraphicsUnit.Point, ((byte)(128)));
            this.operationGraph.Location = new Point(0, 41);
            this.operationGraph.Margin = new Padding(4);
            this.operationGraph.MinimumSize = new Size(1, 0);
            this.operationGraph.Name = "operationGraph";
            this.operationGraph.Size = new Size(471, 259);
            this.operationGraph.TabIndex = 7;
            this.operationGraph.Visible = false;
            // 
            // cutPathGraph
            // 
            this.cutPathGraph.Dock = DockStyle.Fill;
            this.cutPathGraph.IsSeparatedWindow = false;
            this.cutPathGraph.IsWorkEditingMode = false;
            this.cutPathGraph.Location = new Point(0, 41);
            this.cutPathGraph.MainForm = null;
            this.cutPathGraph.Margin = new Padding(4);
            this.cutPathGraph.Name = "cutPathGraph";
            this.cutPathGraph.Size = new Size(471, 259);
            this.cutPathGraph.TabIndex = 2;
            // 
            // cutAccFft2DGraphs
            // 
            this.cutAccFft2DGraphs.Dock = DockStyle.Fill;
            this.cutAccFft2DGraphs.Location = new Point(0, 41);
            this.cutAccFft2DGraphs.Margin = new Padding(4);
            this.cutAccFft2DGraphs.Name = "cutAccFft2DGraphs";
            this.cutAccFft2DGraphs.Size = new Size(471, 259);
            this.cutAccFft2DGraphs.TabIndex = 3;
            this.cutAccFft2DGraphs.Visible = false;
            // 
            // cutAccFft3DGraphs
            // 
            this.cutAccFft3DGraphs._AccValues = null;
            this.cutAccFft3DGraphs.DisplaydPathIndex = 0;
            this.cutAccFft3DGraphs.Dock = DockStyle.Fill;
            this.cutAccFft3DGraphs.Location = new Point(0, 41);
            this.cutAccFft3DGraphs.Margin = new Padding(4);
            this.cutAccFft3DGraphs.Name = "cutAccFft3DGraphs";
            this.cutAccFft3DGraphs.Size = new Size(471, 259);
            this.cutAccFft3DGraphs.TabIndex = 4;
            this.cutAccFft3DGraphs.Visible = false;
            // 
            // welder3DView
            // 
            this.welder3DView.Dock = DockStyle.Fill;
            this.welder3DView.Font = new Font("MS UI Gothic", 12F, FontStyle.Regular, GraphicsUnit.Point, ((byte)(128)));
            this.welder3DView.Location = new Point(0, 41);
            this.welder3DView.Margin = new Padding(4);
            this.welder3DView.Name = "welder3DView";
            this.welder3DView.Size = new Size(471, 259);
            this.welder3DView.TabIndex = 5;
            this.welder3DView.Visible = false;
            // 
            // panel2
            // 
            this.panel2.BackColor = SystemColors.ControlDark;
            this.panel2.Dock = DockStyle.Top;
            this.panel2.Location = new Point(0, 40);
            this.panel2.Name = "panel2";
            this.panel2.Size = new Size(471, 1);
            this.panel2.TabIndex = 6;
            // 
            // linerPanelToolBar
            // 
            this.linerPanelToolBar.BackColor = SystemColors.ControlLightLight;
            this.linerPanelToolBar.Controls.Add(this.linerPanelToolBarArea);
            this.linerPanelToolBar.Controls.Add(this.cboGraphItemName);
            this.linerPanelToolBar.Controls.Add(this.cboGraphName);
            this.linerPanelToolBar.Controls.Add(this.panel3);
            this.linerPanelToolBar.Controls.Add(this.btnWindow);
            this.linerPanelToolBar.Controls.Add(this.btnEdit);
            this.linerPanelToolBar.Controls.Add(this.btnSave);
            this.linerPanelToolBar.Dock = DockStyle.Top;
            this.linerPanelToolBar.Header.FontSize = 0F;
            this.linerPanelToolBar.Header.ForeColor = SystemColors.ControlText;
            this.linerPanelToolBar.Header.Padding = new Padding(0, 0, 4, 0);
            this.linerPanelToolBar.Header.Text = "";
            this.linerPanelToolBar.Header.TextAlign = ContentAlignment.MiddleLeft;
            this.linerPanelToolBar.Header.Visible = false;
            this.linerPanelToolBar.Header.Width = 150;
            this.linerPanelToolBar.Location = new Point(0, 0);
            this.linerPanelToolBar.Name = "linerPanelToolBar";
            this.linerPanelToolBar.Size = new Size(471, 40);
            this.linerPanelToolBar.TabIndex = 1;
            this.linerPanelToolBar.UnderlineColor = SystemColors.ControlDark;
            this.linerPanelToolBar.UnderlineVisible = false;
            // 
            // linerPanelToolBarArea
            // 
            this.linerPanelToolBarArea.Header.FontSize = 0F;
            this.linerPanelToolBarArea.Header.ForeColor = SystemColors.ControlText;
            this.linerPanelToolBarArea.Header.Padding = new Padding(0, 0, 4, 0);
            this.linerPanelToolBarArea.Header.Text = "";
            this.linerPanelToolBarArea.Header.TextAlign = ContentAlignment.MiddleLeft;
            this.linerPanelToolBarArea.Header.Visible = false;
            this.linerPanelToolBarArea.Header.Width = 150;
            this.linerPanelToolBar.SetHorizontalDock(this.linerPanelToolBarArea, LinerPanelHorizontalDock.Fill);
            this.linerPanelToolBarArea.Location = new Point(365, 0);
            this.linerPanelToolBarArea.Name = "linerPanelToolBarArea";
            this.linerPanelToolBarArea.Size = new Size(106, 40);
            this.linerPanelToolBarArea.TabIndex = 4;
            this.linerPanelToolBarArea.UnderlineColor = SystemColors.ControlDark;
            this.linerPanelToolBarArea.UnderlineVisible = false;
            this.linerPanelToolBar.SetVerticalDock(this.linerPanelToolBarArea, LinerPanelVerticalDock.Fill);
            // 
            // cboGraphItemName
            // 
            this.cboGraphItemName.DropDownStyle = ComboBoxStyle.DropDownList;
            this.cboGraphItemName.FormattingEnabled = true;
            this.linerPanelToolBar.SetHorizontalDock(this.cboGraphItemName, LinerPanelHorizontalDock.Left);
            this.cboGraphItemName.Location = new Point(283, 10);
            this.cboGraphItemName.Name = "cboGraphItemName";
            this.cboGraphItemName.Size = new Size(82, 20);
            this.cboGraphItemName.TabIndex = 1;
            this.linerPanelToolBar.SetVerticalDock(this.cboGraphItemName, LinerPanelVerticalDock.Center);
            this.cboGraphItemName.SelectedIndexChanged += new EventHandler(this.ctl_Change);
            // 
            // cboGraphName
            // 
            this.cboGraphName.DropDownStyle = ComboBoxStyle.DropDownList;
            this.cboGraphName.FormattingEnabled = true;
            this.linerPanelToolBar.SetHorizontalDock(this.cboGraphName, LinerPanelHorizontalDock.Left);
            this.cboGraphName.Location = new Point(113, 10);
            this.cboGraphName.Name = "cboGraphName";
            this.cboGraphName.Size = new Size(170, 20);
            this.cboGraphName.TabIndex = 0;
            this.linerPanelToolBar.SetVerticalDock(this.cboGraphName, LinerPanelVerticalDock.Center);
            this.cboGraphName.SelectedIndexChanged += new EventHandler(this.ctl_Change);
            // 
            // panel3
            // 
            this.linerPanelToolBar.SetHorizontalDock(this.panel3, LinerPanelHorizontalDock.Left);
            this.panel3.Location = new Point(108, 0);
            this.panel3.Name = "panel3";
            this.panel3.Size = new Size(5, 40);
            this.panel3.TabIndex = 6;
            this.linerPanelToolBar.SetVerticalDock(this.panel3, LinerPanelVerticalDock.Fill);
            // 
            // btnWindow
            // 
            this.btnWindow.BackColor = Color.Transparent;
            this.btnWindow.BackgroundImage = ((Image)(resources.GetObject("btnWindow.BackgroundImage")));
            this.btnWindow.BackgroundImageLayout = ImageLayout.Stretch;
            this.btnWindow.BackgroundSize = 0;
            this.btnWindow.DisabledImage = null;
            this.btnWindow.EnabledImage = null;
            this.btnWindow.FillColor = Color.Transparent;
            this.btnWindow.FillColor2 = Color.Transparent;
            this.btnWindow.FlatAppearance.BorderSize = 0;
            this.btnWindow.FlatStyle = FlatStyle.Flat;
            this.linerPanelToolBar.SetHorizontalDock(this.btnWindow, LinerPanelHorizontalDock.Left);
            this.btnWindow.Image = ((Image)(resources.GetObject("btnWindow.Image")));
            this.btnWindow.Location = new Point(72, 0);
            this.btnWindow.Name = "btnWindow";
            this.btnWindow.Size = new Size(36, 40);
            this.btnWindow.Style = ButtonStyle.Normal;
            this.btnWindow.TabIndex = 5;
            this.toolTip1.SetToolTip(this.btnWindow, "||ウィンドウ化||");
            this.btnWindow.UseVisualStyleBackColor = false;
            this.linerPanelToolBar.SetVerticalDock(this.btnWindow, LinerPanelVerticalDock.Fill);
            this.btnWindow.Click += new EventHandler(this.btnWindow_Click);
            // 
            // btnEdit
            // 
            this.btnEdit.BackColor = Color.Transparent;
            this.btnEdit.BackgroundImage = ((Image)(resources.GetObject("btnEdit.BackgroundImage")));
            this.btnEdit.BackgroundImageLayout = ImageLayout.Stretch;
            this.btnEdit.BackgroundSize = 0;
            this.btnEdit.DisabledImage = null;
            this.btnEdit.EnabledImage = null;
            this.btnEdit.FillColor = Color.Transparent;
            this.btnEdit.FillColor2 = Color.Transparent;
            this.btnEdit.FlatAppearance.BorderSize = 0;
            this.btnEdit.FlatStyle = FlatStyle.Flat;
            this.linerPanelToolBar.SetHorizontalDock(this.btnEdit, LinerPanelHorizontalDock.Left);
            this.btnEdit.Image = ((Image)(resources.GetObject("btnEdit.Image")));
            this.btnEdit.Location = new Point(36, 0);
            this.btnEdit.Name = "btnEdit";
            this.btnEdit.Size = new Size(36, 40);
            this.btnEdit.Style = ButtonStyle.Normal;
            this.btnEdit.TabIndex = 2;
            this.toolTip1.SetToolTip(this.btnEdit, "||設定||");
            this.btnEdit.UseVisualStyleBackColor = false;
            this.linerPanelToolBar.SetVerticalDock(this.btnEdit, LinerPanelVerticalDock.Fill);
            this.btnEdit.Click += new EventHandler(this.btnEdit_Click);
            // 
            // btnSave
            // 
            this.btnSave.BackColor = Color.Transparent;
            this.btnSave.BackgroundImage = ((Image)(resources.GetObject("btnSave.BackgroundImage")));
            this.btnSave.BackgroundImageLayout = ImageLayout.Stretch;
            this.btnSave.BackgroundSize = 0;
            this.btnSave.DisabledImage = null;
            this.btnSave.EnabledImage = null;
            this.btnSave.FillColor = Color.Transparent;
            this.btnSave.FillColor2 = Color.Transparent;
            this.btnSave.FlatAppearance.BorderSize = 0;
            this.btnSave.FlatStyle = FlatStyle.Flat;
            this.btnSave.Font = new Font("MS UI Gothic", 6F, FontStyle.Regular, GraphicsUnit.Point, ((byte)(128)));
            this.linerPanelToolBar.SetHorizontalDock(this.btnSave, LinerPanelHorizontalDock.Left);
            this.btnSave.Image = ((Image)(resources.GetObject("btnSave.Image")));
            this.btnSave.Location = new Point(0, 0);
            this.btnSave.Name = "btnSave";
            this.btnSave.Size = new Size(36, 40);
            this.btnSave.Style = ButtonStyle.Normal;
            this.btnSave.TabIndex = 3;
            this.btnSave.TextImageRelation = TextImageRelation.ImageAboveText;
            this.toolTip1.SetToolTip(this.btnSave, "||グラフ保存||");
            this.btnSave.UseVisualStyleBackColor = false;
            this.linerPanelToolBar.SetVerticalDock(this.btnSave, LinerPanelVerticalDock.Fill);
            this.btnSave.Click += new EventHandler(this.btnSave_Click);
            // 
            // btnDummy
            // 
            this.btnDummy.Location = new Point(0, 0);
            this.btnDummy.Name = "btnDummy";
            this.btnDummy.Size = new Size(0, 0);
            this.btnDummy.TabIndex = 0;
            this.btnDummy.Text = "button1";
            this.btnDummy.UseVisualStyleBackColor = true;
            // 
            // editor
            // 
            this.editor.ConfigToCtl += new EventHandler(this.editor_ConfigToCtl);
            this.editor.CtlToConfig += new EventHandler(this.editor_CtlToConfig);
            this.editor.Validate += new EventHandler(this.editor_Validate);
            // 
            // CutPrgView
            // 
            this.AutoScaleMode = AutoScaleMode.None;
            this.Controls.Add(this.btnDummy);
            this.Controls.Add(this.split);
            this.Name = "CutPrgView";
            this.split.Panel1.ResumeLayout(false);
            this.split.Panel2.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.split)).EndInit();
            this.split.ResumeLayout(false);
            this.pnlPgMain.ResumeLayout(false);
            this.pnlPgWindowableArea.ResumeLayout(false);
            this.pnlPg.ResumeLayout(false);
            this.splitPrg.Panel1.ResumeLayout(false);
            this.splitPrg.Panel2.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.splitPrg)).EndInit();
            this.splitPrg.ResumeLayout(false);
            this.lpPrgMenu1.ResumeLayout(false);
            this.lpPrgMenuRight1.ResumeLayout(false);
            this.plPrgMenuRight2.ResumeLayout(false);
            this.pnlGraphs.ResumeLayout(false);
            this.linerPanelToolBar.ResumeLayout(false);
            this.ResumeLayout(false);
        }

        private System.ComponentModel.IContainer components;
        private KmSplitContainer split;
        /// <summary>
        /// Moved between the splitter, a floating window and this control itself, depending on
        /// which windows are open.
        /// </summary>
        private Panel pnlGraphs;
        private LinerPanel linerPanelToolBar;
        private KmButton btnSave;
        private KmButton btnEdit;
        private ComboBox cboGraphItemName;
        private ComboBox cboGraphName;
        private Editor editor;
        private CutPathGraphs cutPathGraph;
        private LinerPanel linerPanelToolBarArea;
        public PrgCodeViewCtrl ctrlPrgView1;
        private CutAccFft2DGraphs cutAccFft2DGraphs;
        private CutAccFft3DGraphs cutAccFft3DGraphs;
        private Welder3DView welder3DView;
        private Panel panel2;
        private KmButton btnWindow;
        private ToolTip toolTip1;
        private Panel panel3;
        private OperationGraph operationGraph;
        private Panel pnlPgMain;
        private LinerPanel lpPrgMenu1;
        private KmButton btnPgWindow;
        private Panel pnlPg;
        /// <summary>
        /// Zero-size button that only serves as a focus target in SetPnlPgMainParent.
        /// </summary>
        private Button btnDummy;
        private KmSplitContainer splitPrg;
        public PrgCodeViewCtrl ctrlPrgView2;
        private ComboBox cboSelectedMc1;
        /// <summary>
        /// The part of the program side that moves into its own window. It carries both code views
        /// and their menu bars.
        /// </summary>
        private Panel pnlPgWindowableArea;
        private LinerPanel plPrgMenuRight2;
        private ComboBox cboSelectedMc2;
        private LinerPanel lpPrgMenuRight1;
        private KmButton btnPrgSplit;
    }
}
