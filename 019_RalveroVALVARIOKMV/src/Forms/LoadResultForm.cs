/*
 * An MDI child form that shows one of five load graphs picked by the config's GraphType, next to a
 * config editor panel, and that can act as a dashboard app. Result.Config, Seq.SaveConfig and
 * configEditor.Config are kept in step with CopyFrom before every draw. DrawView records undo
 * history in DestConfigs, copies the config and calls DrawGraphCtrls, which shows only the
 * matching view and restarts the stopwatch that the one-second timer uses for auto update.
 * Dashboard calls rewrite the target machines and dates, then redraw the same way.
 */
using Ralvero.Common.Data;
using Ralvero.Common.UI;
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Diagnostics;
using System.Linq;
using System.Windows.Forms;
using KMLib2 = Ralvero.VALVARIO.KMLib;
using KMV2 = Ralvero.VALVARIO.KMV;
using Ralvero.VALVARIO.KMLib;
using Ralvero.VALVARIO.KMLib.Work;
using Ralvero.VALVARIO.KMLib.Forms;
using Ralvero.VALVARIO.KMLib.AppDashBoards;
using Ralvero.VALVARIO.KMV.LoadResultForms;

namespace Ralvero.VALVARIO.KMV.Forms
{
    public class LoadResultForm : Ralvero.VALVARIO.KMLib.Forms.MdiChildFormBase, GalleVio.IUserOperationInfo, KMVL.AppDashboards.IDashboardApp
    {
        private System.ComponentModel.IContainer components = null;
        private KMV2.Controls.OperationAggeregateView operationAggeregateView;
        private LoadResultConfigEditor configEditor;
        private KMV2.Controls.OperationView operationView;
        private KMV2.Controls.LoadView loadView;
        private KMV2.Controls.TimeChartView timeChartView;
        private System.Windows.Forms.Panel panel1;
        private KMV2.Controls.VolumeViews.VolumeView volumeView;
        private System.Windows.Forms.Timer graphUpdateTimer;
        private KMLib2.Controls.KmButton btnFileOutput;
        private KMLib2.Controls.OutputShortcutFileCtrl outputShortcutFileCtrl1;
        private Ralvero.Common.UI.Editor editor;
        private EditDashboardCtrl editDashboardCtrl;
        private EditDashboardCtrl editDashboardCtrl1;

        /// <summary>
        /// Undo stack of earlier configs. DrawView pushes to it on ordinary changes and clears it
        /// on refresh. configEditor_BefoDrawClick pops from it. Load hands this same instance to
        /// the editor.
        /// </summary>
        public Stack<LoadResultConfig> DestConfigs { get; set; }
        /// <summary>
        /// Reads through Seq, so it throws if Seq is null. The constructor's default for seq is
        /// null.
        /// </summary>
        public LoadResult Result { get { return this.Seq.LoadResult; } }
        public LoadResultFormSeq Seq { get; set; }

        public AppDashboardSeq DashboardSeq { get { return Seq.DashboardSeq; } }
        public bool IsAutoLoadDrawForm
        {
            get
            {
                return false;
            }
        }

        public void DrawCtrls()
        {
            DrawGraphCtrls();
        }

        public void OnVisibleChanged(bool visible)
        {

        }

        /// <summary>
        /// Stays null until the first successful draw, and the timer ignores ticks while it is
        /// null. Each draw restarts it.
        /// </summary>
        private Stopwatch UpdateElapsedTime { get; set; }
        private bool GraphDrawn { get; set; }
        /// <summary>
        /// NaN means the target rate was not edited while the form was open. FormClosing writes the
        /// rate only when this is not NaN.
        /// </summary>
        private double TargetOperationRate { get; set; } = Double.NaN;
        private bool RefreshClicked { get; set; }

        // 新しいコントロールを追加する際は、このディクショナリも修正してください。
        private Dictionary<GalleVio.LoadViews.LoadGraphType, KMV2.Controls.LoadViewBase> viewCtls { get { return new Dictionary<GalleVio.LoadViews.LoadGraphType, KMV2.Controls.LoadViewBase>() { { GalleVio.LoadViews.LoadGraphType.Operation, this.operationAggeregateView }, { GalleVio.LoadViews.LoadGraphType.OperationRate, this.operationView }, { GalleVio.LoadViews.LoadGraphType.TimeChart, this.timeChartView }, { GalleVio.LoadViews.LoadGraphType.Load, this.loadView }, { GalleVio.LoadViews.LoadGraphType.Volume, this.volumeView } }; } }
        /// <summary>
        /// Holds the same five controls as viewCtls. Both this list and the dictionary are rebuilt
        /// on every access.
        /// </summary>
        private List<KMV2.Controls.LoadViewBase> viewCtlsValues { get { return new List<KMV2.Controls.LoadViewBase>() { this.operationAggeregateView, this.operationView, this.timeChartView, this.loadView, this.volumeView }; } }

        /// <summary>
        /// Seq must be assigned before the lines below, because DashboardSeq and
        /// configEditor.LoadResultSeq read it.
        /// </summary>
        public LoadResultForm(LoadResultFormSeq seq = null)
        {
            InitializeComponent();

            // In the designer, setup stops after the layout is built, so nothing here touches
            // Program settings or Seq.
            if (Program.IsDesignMode) return;

            this.Seq = seq;

            this.RefreshTabIndex();
            this.ChangeFont();
            KMLib2.Controls.Gui.Init(this);

            editDashboardCtrl.DashboardSeq = DashboardSeq;

            this.configEditor.LoadResultSeq = this.Seq;
            // Init runs again in LoadResultForm_Load.
            this.configEditor.Init();

            configEditor.SetConfigToolParent(this.pnlConfigTool);

            if (Program.Config.App.EnableAutoDisplaySoftKey)
            {
                SoftKeyControl.SetKeyboardEvent(this);
            }

            DestConfigs = new Stack<LoadResultConfig>();

            this.Text = ResStr(5);
            this.btnFileOutput.Text = ResStr(6);
            this.ConfigTitle = ResStr(7);

            // A path index chosen in the volume view is passed on to the editor.
            this.volumeView.SetPathIndex += (i) =>
            {
                this.configEditor.SetPathIndex(i);
                return;
            };

            // The rate is kept for the write on close, and it is drawn at once on the aggregate
            // view.
            this.configEditor.TargetOperationRateChanged += (_, d) =>
            {
                // 稼働率目標更新処理
                TargetOperationRate = d;
                this.operationAggeregateView.DrawTargetOperationRate(d);
            };

            this.AppValuesFunc = () =>
            {
                return this.Seq.AppValues;
            };

            // The sub key is the graph type name, so stored app values are kept apart for each
            // graph type.
            this.AppValuesSubKeyFunc = () =>
            {
                return this.Seq.Config.GraphType.ToString();
            };
        }

        /// <summary>
        /// The configured graph type goes through ValidateValue against the editor's GraphTypes
        /// list before its menu id is taken.
        /// </summary>
        public override string MenuId
        {
            get
            {
                var gType = this.configEditor.Config.GraphType;
                gType = GraphTypes.ValidateValue(gType);

                return gType.MenuId();
            }
        }

        public List<GalleVio.LoadViews.LoadGraphType> GraphTypes { get { return this.configEditor.GraphTypes; } }

        /// <summary>
        /// Raised by any of the five views. DrawView runs with its defaults, so the previous saved
        /// config is pushed for undo before the redraw at the reported path index.
        /// </summary>
        private void ctl_ConfigChanged(object sender, KMV2.Controls.PathIndexEventHandler e)
        {
            Result.Config.Validate();
            this.DrawView(pathIndex: e.PathIndex);
            this.Draw();
        }

        /// <summary>
        /// Updates only the form chrome and not the graph. File output is enabled only after a
        /// graph has been drawn. The title and icon follow the editor's graph type. The shortcut
        /// control shows only for TimeChart.
        /// </summary>
        private void Draw()
        {
            btnFileOutput.Enabled = GraphDrawn;

            this.Icon = configEditor.Config.GraphType.Icon();
            this.Text = configEditor.Config.GraphType.Name("");
            this.ExInfo.TextJp = configEditor.Config.GraphType.Name("JP");

            outputShortcutFileCtrl1.Visible = Result.Config.GraphType.Equals(GalleVio.LoadViews.LoadGraphType.TimeChart);
        }

        /// <summary>
        /// Every view is hidden, then only the view whose key equals GraphType is shown. Every view
        /// gets the path index. A GraphType that is not one of the five keys makes the indexer
        /// throw.
        /// </summary>
        public void DrawGraphCtrls(bool redraw = false, int pathIndex = 0)
        {
            try
            {
                foreach (var c in viewCtlsValues)
                    c.Visible = false;

                foreach (var c in viewCtls)
                {
                    c.Value.Visible = c.Key == Result.Config.GraphType;
                    c.Value.SelectedPathIndex = pathIndex;
                }

                // With redraw true (the timer path) the view's Redraw is used; otherwise it uses
                // Draw.
                if (redraw)
                {
                    viewCtls[Result.Config.GraphType].Redraw();
                }
                else
                {
                    viewCtls[Result.Config.GraphType].Draw();
                }

                this.UpdateElapsedTime = Stopwatch.StartNew();
                this.GraphDrawn = true;
                this.Draw();
            }
            catch
            {
                // On failure every view is hidden again and the exception is rethrown. GraphDrawn
                // and the stopwatch are left as they were.
                foreach (var c in viewCtlsValues)
                    c.Visible = false;

                throw;
            }
        }

        /// <summary>
        /// The snapshot is cloned from SaveConfig before the copy below, so it holds the state
        /// before this change. For example, two view changes push two snapshots, and one undo pops
        /// the newer one. A refresh clears the history instead of pushing. Undo passes stackEnable
        /// false so that it does not push again.
        /// </summary>
        private void DrawView(LoadResultConfig config, bool stackEnable = true, bool refreshClick = false, int pathIndex = 0)
        {
            if (stackEnable)
            {
                if (refreshClick)
                    this.DestConfigs.Clear();
                else
                    this.DestConfigs.Push((LoadResultConfig)this.Seq.SaveConfig.Clone()); // back
            }

            // 一時ファイルから読み込んだ場合はオブジェクトの参照が入っているため変更できないように。
            // 「元に戻る」した時はすでにConfigの型はキャストされている可能性があるので、
            // CopyFrom内での型を前提にした処理は行わない。
            Result.Config.CopyFrom(config);
            // SaveConfig is copied from Result.Config after Result.Config takes the new values, so
            // the next undo snapshot matches what was drawn.
            Seq.SaveConfig.CopyFrom(Result.Config);

            this.configEditor.Config = Result.Config;

            this.DrawGraphCtrls(false, pathIndex);
        }

        /// <summary>
        /// Passes Result.Config as its own source. Apart from the copy, this call records or clears
        /// history and redraws.
        /// </summary>
        private void DrawView(bool refreshClick = false, int pathIndex = 0)
        {
            this.DrawView(Result.Config, refreshClick: refreshClick, pathIndex: pathIndex);
        }

        private void configEditor_BefoDrawClick(object sender, EventArgs e)
        {
            // Stack.Pop throws InvalidOperationException when DestConfigs is empty.
            var config = this.DestConfigs.Pop();

            this.DrawView(config, stackEnable: false);
            this.Draw();

            this.configEditor.Draw(drawn: true);
        }

        private void configEditor_RefreshClick(object sender, EventArgs e)
        {
            try
            {
                this.RefreshClicked = true;
                // The editor's values are taken first so that the redraw below uses them.
                this.Result.Config.CopyFrom(this.configEditor.Config);

                this.DrawView(refreshClick: true);
                this.Draw();

                // The target machine's id comes first, followed by the added machines' ids. For
                // example, target A plus added B and C gives [A, B, C].
                var mcIds = new List<string>() { this.Result.Config.TargetMc.McId }.Concat(this.Result.Config.AddMcList.Select(x => x.McId)).ToList();
                var upInfo = new UpdateActionArgs(UpdateActionType.McSelect, mcIds, this.DashboardSeq);
                upInfo.StartDate = Result.Config.BeginDate;
                upInfo.EndDate = Result.Config.EndDate;

                this.DashboardSeq.UpdateAction(upInfo);
            }
            finally
            {
                // Reset in finally, so the flag is cleared even if drawing or the dashboard update
                // throws.
                this.RefreshClicked = false;
            }
        }

        /// <summary>
        /// Gives the editor the current Result when it asks. Subscribed in Load and removed in
        /// FormClosed.
        /// </summary>
        private void configEditor_ResultReq(object sender, Ralvero.Common.EventArgs<LoadResult> e)
        {
            e.Value = Result;
        }

        private void graphUpdateTimer_Tick(object sender, EventArgs e)
        {
            // Ticks every 1000 ms. Nothing happens before the first draw or while auto update is
            // off.
            if (this.UpdateElapsedTime == null || !Seq.Config.IsAutoUpdate) return;

            var interval = Program.Config.App.GraphUpdateSpan.Sec();

            if (this.UpdateElapsedTime.Elapsed > interval)
            {
                var now = DateTime.Now;

                var befComStart = now - 1.Day();

                // Day roll-over: the range moves forward only if EndDate is yesterday and the
                // previous update, backed off by one more minute, also fell yesterday. For
                // example, at 00:00:30 with 60 s elapsed, the previous update was at 23:58:30
                // yesterday, so both dates shift one day to midnight. An update hours into today
                // does not shift them again.
                if (Seq.Config.EndDate.Date == befComStart.Date)
                {
                    var befUpdStart = now - this.UpdateElapsedTime.Elapsed - 1.Minute();

                    if (befUpdStart.Date == befComStart.Date)
                    {
                        Seq.Config.BeginDate = (Seq.Config.BeginDate + 1.Day()).Date;
                        Seq.Config.EndDate = (Seq.Config.EndDate + 1.Day()).Date;

                        configEditor.Draw();
                    }
                }

                // The stopwatch is restarted after this call, so the next auto update waits a full
                // GraphUpdateSpan.
                Skin.ExceptionResult(() =>
                {
                    this.DrawGraphCtrls(true);
                });

                this.UpdateElapsedTime = Stopwatch.StartNew();
            }
        }

        private void LoadResultForm_FormClosed(object sender, FormClosedEventArgs e)
        {
            // Removes the handler added in Load, then lets each view and the Seq run their close
            // steps, in that order.
            configEditor.ResultReq -= new EventHandler<Ralvero.Common.EventArgs<LoadResult>>(configEditor_ResultReq);

            foreach (var viewCtrl in this.viewCtls.Values)
            {
                viewCtrl.OnClosed();
            }

            this.Seq.OnClosed();
        }

        private void LoadResultForm_FormClosing(object sender, FormClosingEventArgs e)
        {
            // Nothing is written unless a target rate was edited and the operation aggregate view
            // is the one showing.
            if (Double.IsNaN(this.TargetOperationRate))
                return;

            if (!this.viewCtls[GalleVio.LoadViews.LoadGraphType.Operation].Visible)
                return;

            Action write = () =>
            {
                Skin.Progress(ResStr(8), () =>
                {
                    try
                    {
                        // Errors go to Program.SetErr and are not rethrown, so a failed write does
                        // not stop the form from closing.
                        Program.Service.SetMcTargetOperationRate(Seq.SaveConfig.TargetMc.McId, TargetOperationRate);
                    }
                    catch (Exception ex)
                    {
                        Program.SetErr(ex);
                    }
                });
            };

            switch (e.CloseReason)
            {
                // When the main window is closing, the write is handed to the main form to run
                // later; a close by the user writes right away. Any other reason is only logged.
                case CloseReason.MdiFormClosing:
                    Program.MainForm.SetClosingAction(write);
                    break;
                case CloseReason.UserClosing:
                    write();
                    break;
                default:
                    Program.AddLog("LoadResultForm_FormClosing" + " type=" + e.CloseReason.ToString(), false);
                    break;
            }
        }

        private void LoadResultForm_Load(object sender, EventArgs e)
        {
            if (Program.IsDesignMode) return;

            // Runs after the Init call in the constructor.
            this.configEditor.Init();


            if (Program.MainForm.PinnedFormLoading)
            {
                // A pinned form opens on the last seven days: six days ago through today, both at
                // midnight.
                this.Result.Config.BeginDate = 6.Day().Ago().Date;
                this.Result.Config.EndDate = DateTime.Now.Date;
            }

            this.configEditor.Config = Result.Config;
            // After this round trip, Result.Config holds whatever the editor's Config getter
            // returns.
            this.Result.Config = this.configEditor.Config;
            configEditor.DestConfigs = this.DestConfigs;

            // Every view gets the Seq and starts hidden. No graph is drawn until DrawView.
            foreach (var viewCtrl in this.viewCtlsValues)
            {
                viewCtrl.SetSeq(this.Seq);
                viewCtrl.Visible = false;
            }

            operationAggeregateView.Init(Seq.AppValues);

            this.UpdateElapsedTime = null;
            this.graphUpdateTimer.Start();

            this.configEditor.ResultReq += new EventHandler<Ralvero.Common.EventArgs<LoadResult>>(configEditor_ResultReq);

            // Runs after the editor config is set, so the stored grouping and auto-update values
            // land in the config the editor redraws.
            LoadAppValues();

            this.Draw();

            if (Program.MainForm.PinnedFormLoading)
            {
                // DrawView(true) picks the refreshClick overload, so the first draw clears undo
                // history. BeginInvoke delays the draw until Load has returned.
                this.BeginInvoke(new Action(() =>
                {
                    this.DrawView(true);
                }));
            }
        }

        /// <summary>
        /// Looks up numbered strings in the "LoadResultForm" section.
        /// </summary>
        private static string ResStr(int no)
        {
            return Program.ResStr.Get("LoadResultForm", no);
        }

        // The grouping and the auto update are kept per graph type (LoadResultFormSeq.OnClosed keeps them).
        private void LoadAppValues()
        {
            // With GraphType Operation, for example, the keys are "Operation.AggregateType" and
            // "Operation.IsAutoUpdate". A missing value falls back to the current config value.
            var key = this.AppValuesSubKeyFunc();
            Result.Config.AggregateType = Seq.AppValues.Get(nameof(LoadResultForm), key + ".AggregateType", Result.Config.AggregateType);
            Result.Config.IsAutoUpdate = Seq.AppValues.Get(nameof(LoadResultForm), key + ".IsAutoUpdate", Result.Config.IsAutoUpdate);
            this.configEditor.Draw();
        }

        private void ResultFileOut()
        {
            // 出力ファイル名取得
            var writePath = KMLib2.KmSaveFileDialog.ShowAndOpen(
                this,
                new List<string>() { "xlsx" },
                $@"{Program.DocPath}\{this.Result.Config.GraphType.Name("")}_{DateTime.Now.ToString("yyyyMMddHHmmss")}");

            // A cancelled or empty path ends the output without any message.
            if (writePath.IsNullOrEmpty()) return;

            var ret = false;

            // The current view writes the file inside a progress display. The toast shows
            // ResStr(2) when ret is false and ResStr(3) when it is true.
            Skin.Progress(ResStr(1), () =>
            {
                ret = this.viewCtls[Result.Config.GraphType].ResultOutput(writePath);
            });

            Toast.Show(ret.Not() ? ResStr(2) : ResStr(3));
        }

        /// <summary>
        /// 結果シートを新規作成します
        /// </summary>
        /// <returns></returns>
        public bool CreateResultSheet(Action<OfficeOpenXml.ExcelWorksheet> onCreatedAct)
        {
            // Hands sheet creation to the view for the current graph type.
            return this.viewCtls[Result.Config.GraphType].CreateResultSheet(onCreatedAct);
        }
        private void btnFileOutput_Click(object sender, EventArgs e)
        {
            // A view that supplies its own menu shows it under the button. Otherwise the default
            // xlsx output is used.
            var menu = this.viewCtls[Result.Config.GraphType].FileOutputMenu;

            if (menu != null)
            {
                new KmContextMenu(menu).ShowLower(btnFileOutput);
            }
            else
            {
                this.ResultFileOut();
            }
        }

        /// <summary>
        /// Editor changes update only the title, icon and buttons. Graphs redraw on refresh or on
        /// view events.
        /// </summary>
        private void configEditor_ConfigChanged(object sender, EventArgs e)
        {
            this.Draw();
        }

        #region IUserOperationInfo メンバ
        public String OperationFormName
        {
            get { return this.Result.Config.GraphType.Name("JP"); }
        }
        #endregion IUserOperationInfo メンバ

        private void outputShortcutFileCtrl1_OutputShortcut(object sender, EventArgs e)
        {
            this.viewCtls[Result.Config.GraphType].ShortcutOutputAct();
        }


        /// <summary>
        /// The three handlers below are wired to the Editor component's events, and each forwards
        /// its step to configEditor.
        /// </summary>
        private void configEditor_CtlChange(object sender, ConfigCtlChangeEventArgs e)
        {
            this.editor.Update(e.DoCtlToConfig);
        }

        private void editor_ConfigToCtl(object sender, EventArgs e)
        {
            this.configEditor.ConfigToCtl();
        }

        private void editor_CtlToConfig(object sender, EventArgs e)
        {
            this.configEditor.CtlToConfig();
        }

        private void editor_Validate(object sender, EventArgs e)
        {
            this.configEditor.ValidateConfig();

            // Validation copies the editor's values into Result.Config without redrawing.
            Result.Config.CopyFrom(this.configEditor.Config);
        }

        private void editDashboardCtrl_EditDashboard(object sender, EventArgs e)
        {
            // Operation, OperationRate and Load share the LoadGraph app, and any other type falls
            // back to it as well.
            KMVL.AppDashboards.DashboardAppType type = KMVL.AppDashboards.DashboardAppType.LoadGraph;

            switch (Result.Config.GraphType)
            {
                case GalleVio.LoadViews.LoadGraphType.Operation:
                case GalleVio.LoadViews.LoadGraphType.OperationRate:
                case GalleVio.LoadViews.LoadGraphType.Load:
                    type = KMVL.AppDashboards.DashboardAppType.LoadGraph;
                    break;
                case GalleVio.LoadViews.LoadGraphType.TimeChart:
                    type = KMVL.AppDashboards.DashboardAppType.TimeChart;
                    break;
                case GalleVio.LoadViews.LoadGraphType.Volume:
                    type = KMVL.AppDashboards.DashboardAppType.Volume;
                    break;
            }

            Program.PluginMng.AddDashboardApp(type);
        }

        /// <summary>
        /// A dashboard update; unlike a machine selection, it also applies to a time chart.
        /// </summary>
        public void UpdateAction(UpdateActionArgs args)
        {
            UpdateMcActionForDashboard(args, false);
        }

        public void SelectMcAction(UpdateActionArgs args)
        {
            UpdateMcActionForDashboard(args, true);
        }

        /// <summary>
        /// A time chart keeps every id from args. Other graphs keep only the first id, so AddMcList
        /// ends up empty. TargetMc is the first machine in the editor's order whose id is listed,
        /// and the rest go to AddMcList. For example, ids [A, B] with editor order B, A give target
        /// B and added A. Dates change only when both are set. The redraw then clears undo history.
        /// </summary>
        void UpdateMcActionForDashboard(UpdateActionArgs args, bool fromMcSelect)
        {
            // タイムチャートはMcSelect時は何もしない
            if (fromMcSelect && Result.Config.GraphType == GalleVio.LoadViews.LoadGraphType.TimeChart)
            {
                return;
            }            

            List<string> targetMcs;

            if (Result.Config.GraphType == GalleVio.LoadViews.LoadGraphType.TimeChart)
            {
                targetMcs = new List<string>(args.McIdList);
            }
            else
            {
                targetMcs = new List<string>() { args.McIdList.FirstOrDefault() };
            }

            Result.Config.AddMcList.Clear();
            Result.Config.TargetMc = this.configEditor.McInfos.Value.FirstOrDefault(x => targetMcs.Contains(x.McId));
            Result.Config.AddMcList.AddRange(this.configEditor.McInfos.Value.Where(x => targetMcs.Contains(x.McId) && x.McId != Result.Config.TargetMc.McId));

            if (args.StartDate.IsDefault().Not() && args.EndDate.IsDefault().Not())
            {
                Result.Config.BeginDate = args.StartDate;
                Result.Config.EndDate = args.EndDate;
            }

            editor.Update(false);
            DrawView(refreshClick: true);
        }

        /// <summary>
        /// Returns false and changes nothing unless the time chart is showing. Otherwise it
        /// switches to a single machine and date range and redraws.
        /// </summary>
        public bool OpenTimeChartAction(OpenTimeChartActionArgs args)
        {
            if (Result.Config.GraphType != GalleVio.LoadViews.LoadGraphType.TimeChart)
            {
                return false;
            }

            Result.Config.TargetMc = this.configEditor.McInfos.Value.FirstOrDefault(x => x.McId == args.McId);
            Result.Config.BeginDate = args.StartDate;
            Result.Config.EndDate = args.EndDate;
            Result.Config.AddMcList.Clear();   // 機械切り替え後に複数機械にしないため。
            editor.Update(false);
            DrawView(refreshClick: true);

            return true;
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
        /// Builds the layout. All five views are docked Fill inside panel1 and share
        /// ctl_ConfigChanged, so only visibility decides which one is seen. The timer interval is
        /// 1000 ms.
        /// </summary>
        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(LoadResultForm));
            this.panel1 = new System.Windows.Forms.Panel();
            this.volumeView = new KMV2.Controls.VolumeViews.VolumeView();
            this.operationAggeregateView = new KMV2.Controls.OperationAggeregateView();
            this.operationView = new KMV2.Controls.OperationView();
            this.loadView = new KMV2.Controls.LoadView();
            this.timeChartView = new KMV2.Controls.TimeChartView();
            this.graphUpdateTimer = new System.Windows.Forms.Timer(this.components);
            this.configEditor = new LoadResultConfigEditor();
            this.btnFileOutput = new KMLib2.Controls.KmButton();
            this.outputShortcutFileCtrl1 = new KMLib2.Controls.OutputShortcutFileCtrl();
            this.editor = new Ralvero.Common.UI.Editor(this.components);
            this.editDashboardCtrl = new EditDashboardCtrl();
            this.editDashboardCtrl1 = new EditDashboardCtrl();
            this.pnlConfig.SuspendLayout();
            this.pnlTool.SuspendLayout();
            this.pnlMain.SuspendLayout();
            this.panel1.SuspendLayout();
            this.SuspendLayout();
            // 
            // pnlConfig
            // 
            this.pnlConfig.BackColor = System.Drawing.Color.Transparent;
            this.pnlConfig.Controls.Add(this.configEditor);
            this.pnlConfig.Size = new System.Drawing.Size(300, 525);
            // 
            // pnlTool
            // 
            this.pnlTool.Controls.Add(this.editDashboardCtrl);
            this.pnlTool.Controls.Add(this.outputShortcutFileCtrl1);
            this.pnlTool.Controls.Add(this.btnFileOutput);
            this.pnlTool.Size = new System.Drawing.Size(1264, 34);
            // 
            // pnlMain
            // 
            this.pnlMain.Controls.Add(this.panel1);
            this.pnlMain.Location = new System.Drawing.Point(310, 38);
            this.pnlMain.Size = new System.Drawing.Size(954, 662);
            // 
            // pnlConfigTool
            // 
            this.pnlConfigTool.Size = new System.Drawing.Size(300, 107);
            // 
            // pnlBottom
            // 
            this.pnlBottom.Location = new System.Drawing.Point(0, 700);
            this.pnlBottom.Size = new System.Drawing.Size(1264, 0);
            // 
            // panel1
            // 
            this.panel1.BackColor = System.Drawing.SystemColors.Control;
            this.panel1.Controls.Add(this.volumeView);
            this.panel1.Controls.Add(this.operationAggeregateView);
            this.panel1.Controls.Add(this.operationView);
            this.panel1.Controls.Add(this.loadView);
            this.panel1.Controls.Add(this.timeChartView);
            this.panel1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.panel1.Location = new System.Drawing.Point(0, 0);
            this.panel1.Name = "panel1";
            this.panel1.Size = new System.Drawing.Size(954, 662);
            this.panel1.TabIndex = 14;
            // 
            // volumeView
            // 
            this.volumeView.CurrentLabelDates = ((System.Collections.Generic.List<System.DateTime>)(resources.GetObject("volumeView.CurrentLabelDates")));
            this.volumeView.CurrentLabels = null;
            this.volumeView.Dock = System.Windows.Forms.DockStyle.Fill;
            this.volumeView.Font = new System.Drawing.Font("MS UI Gothic", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.volumeView.Location = new System.Drawing.Point(0, 0);
            this.volumeView.Margin = new System.Windows.Forms.Padding(3, 4, 3, 4);
            this.volumeView.Name = "volumeView";
            this.volumeView.Size = new System.Drawing.Size(954, 662);
            this.volumeView.TabIndex = 14;
            this.volumeView.ConfigChanged += new System.EventHandler<KMV2.Controls.PathIndexEventHandler>(this.ctl_ConfigChanged);
            // 
            // operationAggeregateView
            // 
            this.operationAggeregateView.Dock = System.Windows.Forms.DockStyle.Fill;
            this.operationAggeregateView.Font = new System.Drawing.Font("MS UI Gothic", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.operationAggeregateView.GraphVolumes = null;
            this.operationAggeregateView.Location = new System.Drawing.Point(0, 0);
            this.operationAggeregateView.Name = "operationAggeregateView";
            this.operationAggeregateView.Size = new System.Drawing.Size(954, 662);
            this.operationAggeregateView.TabIndex = 9;
            this.operationAggeregateView.VolumeLabelLine = null;
            this.operationAggeregateView.VolumeLabels = null;
            this.operationAggeregateView.ConfigChanged += new System.EventHandler<KMV2.Controls.PathIndexEventHandler>(this.ctl_ConfigChanged);
            // 
            // operationView
            // 
            this.operationView.Dock = System.Windows.Forms.DockStyle.Fill;
            this.operationView.Font = new System.Drawing.Font("MS UI Gothic", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.operationView.Location = new System.Drawing.Point(0, 0);
            this.operationView.Name = "operationView";
            this.operationView.Size = new System.Drawing.Size(954, 662);
            this.operationView.TabIndex = 11;
            this.operationView.ConfigChanged += new System.EventHandler<KMV2.Controls.PathIndexEventHandler>(this.ctl_ConfigChanged);
            // 
            // loadView
            // 
            this.loadView.Dock = System.Windows.Forms.DockStyle.Fill;
            this.loadView.Font = new System.Drawing.Font("MS UI Gothic", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.loadView.Location = new System.Drawing.Point(0, 0);
            this.loadView.Name = "loadView";
            this.loadView.Size = new System.Drawing.Size(954, 662);
            this.loadView.TabIndex = 12;
            this.loadView.ConfigChanged += new System.EventHandler<KMV2.Controls.PathIndexEventHandler>(this.ctl_ConfigChanged);
            // 
            // timeChartView
            // 
            this.timeChartView.Dock = System.Windows.Forms.DockStyle.Fill;
            this.timeChartView.DoDraw = false;
            this.timeChartView.Font = new System.Drawing.Font("Meiryo UI", 11.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.timeChartView.Location = new System.Drawing.Point(0, 0);
            this.timeChartView.Name = "timeChartView";
            this.timeChartView.Size = new System.Drawing.Size(954, 662);
            this.timeChartView.SubGraphMinDt = new System.DateTime(((long)(0)));
            this.timeChartView.TabIndex = 13;
            this.timeChartView.ConfigChanged += new System.EventHandler<KMV2.Controls.PathIndexEventHandler>(this.ctl_ConfigChanged);
            // 
            // graphUpdateTimer
            // 
            this.graphUpdateTimer.Interval = 1000;
            this.graphUpdateTimer.Tick += new System.EventHandler(this.graphUpdateTimer_Tick);
            // 
            // configEditor
            // 
            this.configEditor.AutoSize = true;
            this.configEditor.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink;
            this.configEditor.Dock = System.Windows.Forms.DockStyle.Top;
            this.configEditor.Font = new System.Drawing.Font("Microsoft Sans Serif", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.configEditor.HasExternalConfig = false;
            this.configEditor.IsEditOnlyMode = false;
            this.configEditor.LoadResultSeq = null;
            this.configEditor.Location = new System.Drawing.Point(6, 6);
            this.configEditor.Name = "configEditor";
            this.configEditor.Size = new System.Drawing.Size(271, 993);
            this.configEditor.TabIndex = 0;
            this.configEditor.ToolIsH = false;
            this.configEditor.BefConfigDraw += new System.EventHandler(this.configEditor_BefoDrawClick);
            this.configEditor.RefreshClick += new System.EventHandler(this.configEditor_RefreshClick);
            this.configEditor.ConfigChanged += new System.EventHandler(this.configEditor_ConfigChanged);
            this.configEditor.CtlChange += new System.EventHandler<ConfigCtlChangeEventArgs>(this.configEditor_CtlChange);
            // 
            // btnFileOutput
            // 
            this.btnFileOutput.AutoSize = true;
            this.btnFileOutput.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink;
            this.btnFileOutput.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("btnFileOutput.BackgroundImage")));
            this.btnFileOutput.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch;
            this.btnFileOutput.BackgroundSize = 0;
            this.btnFileOutput.DisabledImage = null;
            this.btnFileOutput.Dock = System.Windows.Forms.DockStyle.Left;
            this.btnFileOutput.EnabledImage = null;
            this.btnFileOutput.FillColor = System.Drawing.Color.Transparent;
            this.btnFileOutput.FillColor2 = System.Drawing.Color.Transparent;
            this.btnFileOutput.Image = Properties.Resources.Menu20;
            this.btnFileOutput.ImageAlign = System.Drawing.ContentAlignment.MiddleRight;
            this.btnFileOutput.Location = new System.Drawing.Point(2, 2);
            this.btnFileOutput.Name = "btnFileOutput";
            this.btnFileOutput.Padding = new System.Windows.Forms.Padding(10, 0, 10, 0);
            this.btnFileOutput.Size = new System.Drawing.Size(164, 30);
            this.btnFileOutput.Style = Ralvero.Common.UI.ButtonStyle.Normal;
            this.btnFileOutput.TabIndex = 4;
            this.btnFileOutput.Text = "||ファイル出力||";
            this.btnFileOutput.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText;
            this.btnFileOutput.UseVisualStyleBackColor = true;
            this.btnFileOutput.Click += new System.EventHandler(this.btnFileOutput_Click);
            // 
            // outputShortcutFileCtrl1
            // 
            this.outputShortcutFileCtrl1.Dock = System.Windows.Forms.DockStyle.Left;
            this.outputShortcutFileCtrl1.FlatButtonEnabled = false;
            this.outputShortcutFileCtrl1.Location = new System.Drawing.Point(166, 2);
            this.outputShortcutFileCtrl1.Name = "outputShortcutFileCtrl1";
            this.outputShortcutFileCtrl1.Size = new System.Drawing.Size(40, 30);
            this.outputShortcutFileCtrl1.TabIndex = 5;
            this.outputShortcutFileCtrl1.TextVisible = false;
            this.outputShortcutFileCtrl1.OutputShortcut += new System.EventHandler(this.outputShortcutFileCtrl1_OutputShortcut);
            // 
            // editor
            // 
            this.editor.ConfigToCtl += new System.EventHandler(this.editor_ConfigToCtl);
            this.editor.CtlToConfig += new System.EventHandler(this.editor_CtlToConfig);
            this.editor.Validate += new System.EventHandler(this.editor_Validate);
            // 
            // editDashboardCtrl
            // 
            this.editDashboardCtrl.Dock = System.Windows.Forms.DockStyle.Left;
            this.editDashboardCtrl.Location = new System.Drawing.Point(206, 2);
            this.editDashboardCtrl.Name = "editDashboardCtrl";
            this.editDashboardCtrl.Size = new System.Drawing.Size(40, 30);
            this.editDashboardCtrl.TabIndex = 6;
            this.editDashboardCtrl.EditDashboard += new System.EventHandler(this.editDashboardCtrl_EditDashboard);
            // 
            // editDashboardCtrl1
            // 
            this.editDashboardCtrl1.Dock = System.Windows.Forms.DockStyle.Left;
            this.editDashboardCtrl1.Location = new System.Drawing.Point(206, 2);
            this.editDashboardCtrl1.Name = "editDashboardCtrl1";
            this.editDashboardCtrl1.Size = new System.Drawing.Size(35, 30);
            this.editDashboardCtrl1.TabIndex = 6;
            this.editDashboardCtrl1.EditDashboard += new System.EventHandler(this.editDashboardCtrl_EditDashboard);
            // 
            // LoadResultForm
            // 
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None;
            this.AutoScroll = true;
            this.BackColor = System.Drawing.Color.White;
            this.ClientSize = new System.Drawing.Size(1264, 700);
            this.ConfigPanelWidth = 300;
            this.ConfigTitle = "||検索条件||";
            this.ConfigToolPanelHeight = 107;
            this.Font = new System.Drawing.Font("Meiryo UI", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
            this.Name = "LoadResultForm";
            this.Text = "||負荷状況結果||";
            this.FormClosing += new System.Windows.Forms.FormClosingEventHandler(this.LoadResultForm_FormClosing);
            this.FormClosed += new System.Windows.Forms.FormClosedEventHandler(this.LoadResultForm_FormClosed);
            this.Load += new System.EventHandler(this.LoadResultForm_Load);
            this.pnlConfig.ResumeLayout(false);
            this.pnlConfig.PerformLayout();
            this.pnlTool.ResumeLayout(false);
            this.pnlTool.PerformLayout();
            this.pnlMain.ResumeLayout(false);
            this.panel1.ResumeLayout(false);
            this.ResumeLayout(false);
        }
    }
}
