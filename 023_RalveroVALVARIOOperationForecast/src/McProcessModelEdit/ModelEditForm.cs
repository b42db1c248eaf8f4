/*
 * Shows a machine's process model as a horizontal timeline of frames and lets the user select one
 * frame and change its duration. It also shows the pause history of the current process as a grid
 * and as a histogram, and attaches, opens or deletes an operation manual. The form holds no model
 * data of its own: Draw reads everything from the ModelEditSeq's ViewModel and Config, and user
 * actions are passed back to that object. Its SeqChanged event calls Draw again, which closes the
 * loop. Init runs when the form is first shown and Term runs when it closes; the only view state
 * kept here is the graph zoom rate.
 */
using Ralvero.VALVARIO.KMLib;
using Ralvero.VALVARIO.KMLib.Controls;
using Ralvero.VALVARIO.KMLib.Forms;
using Ralvero.VALVARIO.KMLib.Mc;
using Ralvero.VALVARIO.KMLib.OperationForecasts;
using Ralvero.VALVARIO.KMV.Controls;
using GalleVio;
using GalleVio.AzureDb.Plugin;
using GalleVio.SqlServerModel;
using Ralvero.VALVARIO.ViewerPluginBase;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows.Forms;
using System.Drawing;
using Steema.TeeChart;
using Steema.TeeChart.Drawing;
using Ralvero.Common;
using Ralvero.Common.UI;
using Ralvero.Common.Data;
using Steema.TeeChart.Styles;
using Steema.TeeChart.Tools;
using Program = Ralvero.VALVARIO.ViewerPluginBase.Program;

namespace Ralvero.VALVARIO.OperationForecastPlugin.McProcessModelEdit
{
    public partial class ModelEditForm : MdiChildFormBase
    {
        /// <summary>
        /// Created once in the constructor and used by every handler. It stays null in design mode
        /// because the constructor returns before creating it.
        /// </summary>
        readonly ModelEditSeq _seq;

        public override string MenuId => ViewerPlugin.McProcessModelEditMenuId;

        public ModelEditForm()
        {
            InitializeComponent();
            // In the designer, only the generated layout is built; the runtime setup, resources
            // and the sequence object are skipped.
            if (Program.IsDesignMode)
                return;
            Gui.Init(this);
            this.ChangeFont();
            this.RefreshTabIndex();
            // 個別リソース
            btnRefresh.Text = ResStr(7);
            mcSelectCtrl.Text = ResStr(8);
            btnUpdateModel.Text = ResStr(9);
            lblFrameDuration_pre.Text = ResStr(10);
            lblFrameInfo.Text = ResStr(11);
            lblProcessColor.Text = ResStr(12);
            lblPauseColor.Text = ResStr(13);
            lblProcessDuration_pre.Text = ResStr(14);
            lblProcessName_pre.Text = ResStr(15);
            lblPartsNum_pre.Text = ResStr(16);
            lblMcName_pre.Text = ResStr(17);
            clmStartDate.HeaderText = ResStr(18);
            clmPauseTime.HeaderText = ResStr(19);
            clmWorkerLinkWorkingTime.HeaderText = ResStr(20);
            lblPauseHistory.Text = ResStr(21);
            // Each text element of the histogram gets the resource font, so localized axis titles
            // and labels render with the same face as the rest of the form.
            histogram.Axes.Bottom.Labels.Font.Name = ResString.FontName;
            histogram.Axes.Bottom.Title.Font.Name = ResString.FontName;
            histogram.Axes.Depth.Labels.Font.Name = ResString.FontName;
            histogram.Axes.Depth.Title.Font.Name = ResString.FontName;
            histogram.Axes.DepthTop.Labels.Font.Name = ResString.FontName;
            histogram.Axes.DepthTop.Title.Font.Name = ResString.FontName;
            histogram.Axes.Left.Labels.Font.Name = ResString.FontName;
            histogram.Axes.Left.Title.Font.Name = ResString.FontName;
            histogram.Axes.Right.Labels.Font.Name = ResString.FontName;
            histogram.Axes.Right.Title.Font.Name = ResString.FontName;
            histogram.Axes.Top.Labels.Font.Name = ResString.FontName;
            histogram.Axes.Top.Title.Font.Name = ResString.FontName;
            histogram.Footer.Font.Name = ResString.FontName;
            histogram.Header.Font.Name = ResString.FontName;
            histogram.Legend.Font.Name = ResString.FontName;
            histogram.Legend.Title.Font.Name = ResString.FontName;
            histogram.SubFooter.Font.Name = ResString.FontName;
            histogram.SubHeader.Font.Name = ResString.FontName;
            lblPauseHistogram.Text = ResStr(22);
            checkablePanel1.Text = ResStr(23);
            btnModelSelect.Text = ResStr(24);
            Text = ResStr(25);
            label1.Text = ResStr(26);
            lblNoManual.Text = ResStr(34);
            btmAddManual.Text = ResStr(35);
            label3.Text = ResStr(36);

            // Any change raised by the sequence redraws the whole form, and the machine selector
            // gets its list of machines from the same sequence.
            _seq = new ModelEditSeq();
            _seq.SeqChanged += (_, _1) => Draw();
            mcSelectCtrl.GetMcInfosFunc = _seq.GetMcInfosFunc;

            // グラフ
            modelGraph.Walls.Back.Color = Gui.BackColor;
            modelGraph.Legend.Visible = false;
            modelGraph.ShowPosLabel = true;
            modelGraph.Axes.Visible = true;
            // X is time in the model's unit starting at 0, and Y is fixed to 0..1 because each
            // frame is drawn as shapes stacked inside that band. The left mouse button pans the
            // graph.
            modelGraph.XAxis.Minimum = 0;
            modelGraph.XAxis.SetLimitMin(modelGraph.XAxis.Minimum);
            modelGraph.YAxis.Visible = false;
            modelGraph.YAxis.Minimum = 0;
            modelGraph.YAxis.SetLimitMin(modelGraph.YAxis.Minimum);
            modelGraph.YAxis.Maximum = 1;
            modelGraph.YAxis.SetLimitMax(modelGraph.YAxis.Maximum);
            modelGraph.Panning.Allow = ScrollModes.Both;
            modelGraph.Panning.MouseButton = MouseButtons.Left;
            // These callbacks supply the hover text and its position; see CreatePosStr and
            // CreatePosLabelLocation.
            modelGraph.CreatePosStr = CreatePosStr;
            modelGraph.CreatePosLabelLocation = CreatePosLabelLocation;

            // ヒストグラム
            histogram.Walls.Back.Color = Gui.BackColor;
            histogram.Panel.Gradient.Visible = false;
            histogram.Walls.Back.Visible = false;
            histogram.ShowPosLabel = false;
            // Bars sit at integer indexes 0..n-1, so a minimum of -0.5 leaves half a bar of margin
            // before the first bar.
            histogram.XAxis.Minimum = -0.5;
            histogram.XAxis.Increment = 1;
            histogram.XAxis.MinorTicks.Visible = false;
            histogram.XAxis.Title.Text = ResStr(1);
            histogram.XAxis.Title.Visible = true;
            histogram.XAxis.Title.Font.Size = 9;
            histogram.XAxis.Labels.Visible = true;
            histogram.XAxis.Labels.Font.SizeFloat = 9f * ControlMixIn.ForcedFontSizeRate;
            histogram.YAxis.Minimum = 0;
            histogram.YAxis.Increment = 1;
            histogram.YAxis.MinorTicks.Visible = false;
            histogram.YAxis.Title.Text = ResStr(2);
            histogram.YAxis.Title.Visible = true;
            histogram.YAxis.Title.Font.Size = 9;
            histogram.YAxis.Labels.Visible = true;
            histogram.YAxis.Labels.Font.SizeFloat = 9f * ControlMixIn.ForcedFontSizeRate;

            btnDebugModelOut.Visible = Program.Viewer.Config.DeveloperDebug;
        }

        private void Form_Load(object sender, EventArgs e)
        {
            Draw();
        }

        private void Form_Shown(object sender, EventArgs e)
        {
            // The form is disabled while the sequence loads, so the user cannot interact with
            // half-initialized data.
            Skin.Progress(ResStr(3), () =>
            {
                Enabled = false;
                _seq.Init();
                Enabled = true;
            });

            editor.Update(false);
        }

        private void Form_FormClosed(object sender, FormClosedEventArgs e)
        {
            // Lets the sequence release its resources when the window closes.
            _seq.Term();
        }

        public void Draw()
        {
            // All control updates are marshalled to the UI thread, so Draw can be called from the
            // SeqChanged event whatever thread raises it.
            InvokeIfRequired(() =>
            {
                var vm = _seq.ViewModel;

                // 標準加工
                lblProcess.Text = _seq.Config.Process.ToProcessKeyForModel();

                // 機番上
                btnRefresh.Enabled = _seq.Config.IsValid;
                lblMcName.Text = vm.MachineInfo.Name;
                lblPartsNum.Text = vm.ProcessModel.PartsNum;
                lblProcessName.Text = vm.ProcessModel.ProcessName;
                lblMainPrg.Text = vm.ProcessModel.MainPrgNo;
                lblModelDate.Text = vm.ProcessModel.ProcessStartDate.ToYYMMDD_HHMM();
                lblProcessDuration.Text = ResStr(4).FormatStr(vm.ProcessModel.Duration);      // 異常対応による誤差補正をしていない時間
                // The next processing time for the selected frame is converted to minutes and then
                // formatted for display.
                double nextProcessingTime = vm.ProcessModel.GetNextProcessingTime(vm.SelectedModelInfo).TotalMinutes;
                lblNextProcessingTime.Text = ResStr(27).FormatStr(McState.FormatMinutesStr(nextProcessingTime));

                // 作業手順書
                var info = vm.OperationManualInfo;
                // The manual panel appears only when manuals can be used and the model has a
                // non-blank process GUID. Inside it, either the "no manual" label or the file name
                // panel is shown, depending on whether the manual info is valid.
                pnlManual.Visible = vm.CanUseOperationManual && ! vm.ProcessModel.ProcessGuid.IsNullOrWhiteSpace();
                lblNoManual.Visible = info.IsValid.Not();
                pnlManualFileName.Visible = info.IsValid;
                lblManual.Text = info.FileName;

                // モデルグラフ
                DrawModelGraph(_zoomRate);

                // フレーム選択時の編集
                bool selected = ! (vm.SelectedModelInfo == null);
                // Frame editing appears only while a frame is selected.
                pnlFrame.Visible = selected;
                if (selected)
                {
                    lblFrameInfo.Text = vm.SelectedModelInfoSummaryText;
                    // The duration is shown rounded to one decimal and limited to 0.1–9999 in
                    // steps of 0.1.
                    numFrameDuration.SetValue(vm.SelectedModelInfo.Duration.Round(1), Range.New(0.1, 9999d, 0.1));
                }

                // 中断データグリッド
                DrawPauseDataGridView();

                // 中断ヒストグラム
                DrawPauseHistogram();
            });
        }

        /// <summary>
        /// This is the zoom factor for the model graph. A value of 1 shows the whole model, and the
        /// zoom buttons double or halve it, so it stays a power of two between 1 and 128.
        /// </summary>
        int _zoomRate = 1;

        /// <summary>
        /// Recomputes the visible X range for the given zoom rate and rebuilds every shape from the
        /// model. The zoom panel is disabled while this runs.
        /// </summary>
        private void DrawModelGraph(int newZoomRate)
        {
            pnlGraphZoom.Enabled = false;
            // The comparison must happen before the assignment below, because it detects a zoom
            // step rather than a plain redraw.
            bool zoomRateChanged = !( _zoomRate == newZoomRate);            // 各点ができるだけ中心になるように
            _zoomRate = newZoomRate;
            var model = _seq.ViewModel.ProcessModel;

            // パーツ数がゼロの場合は拡大縮小不可
            bool hasItems = model.Items.Any();
            // Zoom is capped at 128. Zooming out stops at 1, so the integer halving in the
            // zoom-out handler never reaches 0. With no frames, both buttons are disabled.
            btnGraphZoomIn.Enabled = hasItems && _zoomRate < 128;
            btnGraphZoomOut.Enabled = hasItems && _zoomRate > 1;

            // By default the current view centre is kept, so a redraw after panning stays where
            // the user left it.
            double center = (modelGraph.XAxis.Minimum + modelGraph.XAxis.Maximum) / 2;
            // At rate 1 the view centres on the whole model and the upper limit is its duration.
            // When the rate has just changed and a frame is selected, the centre becomes that
            // frame's midpoint. For example, with frames of 10, 20 and 30 and the third one
            // selected, the midpoint is 10 + 20 + 30/2 = 45.
            if(_zoomRate <= 1)
            {
                // 拡大していなければ通常表示

                center = model.Duration / 2;
                modelGraph.XAxis.SetLimitMax(model.Duration);
            }
            else if(zoomRateChanged && _seq.ViewModel.SelectedModelInfo != null)
            {
                // 拡大率の過渡状態で、何かフレームが選択されているときは、フレームの中心を出す

                center = _seq.ViewModel.ProcessModel.TakeWhile(x => x != _seq.ViewModel.SelectedModelInfo).Sum(x => x.Duration) + _seq.ViewModel.SelectedModelInfo.Duration / 2;
            }

            // 見え方
            double widthSec = model.Duration / _zoomRate;
            // The visible width is the total duration divided by the zoom rate. For example, a
            // duration of 120 at rate 4 gives a width of 30; with centre 45, the range is 30..60.
            modelGraph.XAxis.Minimum = center - widthSec / 2;
            modelGraph.XAxis.Maximum = center + widthSec / 2;
            modelGraph.XAxis.AdjustLimit();

            // All series are rebuilt on every call. Each frame adds three shapes: a coloured
            // background, an upper left-aligned label and a lower centred duration label.
            modelGraph.Series.Clear();

            //
            // シリーズ
            //
            double t = 0;
            // t accumulates the end of each frame, so frames are laid end to end starting at 0.
            foreach (var x in model)
            {
                double next = t + x.Duration;

                // 背景（加工・非加工、マスク有）
                var b = modelGraph.AddShape(t, 0, next, 1, ModeColor(x));
                // Every shape carries its frame in Tag. This lets hover text and click selection
                // map any hit shape back to the frame.
                b.Tag = x;

                // 上段の左寄せテキスト（プログラム番号、ブロック番号 or ツール番号）
                var l = modelGraph.AddShape(t, 0.5, next, 0.8, Color.Transparent);
                l.Tag = x;
                // Pause frames show the program number plus the formatted block number, trimmed.
                // Other frames show the tool number, or an empty string when it is null.
                l.Text = new[] { x.IsPauseData ? $"{x.PrgNo} {ResStr(5).FormatStr(x.BlockNo)}".Trim() : x.ToolNo ?? "" };
                l.Font.Size = 9;
                l.Pen.Color = Color.Transparent;
                PolishTextShape(l);

                // 下段の中央寄せテキスト（次処理加工時間）
                var l2 = modelGraph.AddShape(t, 0.1, next, 0.5, Color.Transparent);
                l2.Tag = x;
                l2.Text = new[] { ResStr(6).FormatStr(x.Duration) };
                l2.Font.Size = 10;
                l2.Font.Bold = true;
                l2.Pen.Color = Color.Transparent;
                PolishTextShape(l2);
                
                t = next;
            }

            modelGraph.Refresh();
            pnlGraphZoom.Enabled = true;
        }

        /// <summary>
        /// カーソル付近の文字列を得る
        /// </summary>
        /// <param name="pt"></param>
        /// <returns></returns>
        string CreatePosStr(Point pt)
        {
            // Returns an empty string when the cursor is not over a frame shape. Otherwise it
            // returns program number, block number and duration.
            var hitSeries = modelGraph.GetHitSeries(pt.X, pt.Y);
            var model = hitSeries?.TagOrDefault<McProcessModelInfo>();
            if (model == null)
                return "";
            return modelGraph.JoinPosInfo(new List<string> { ResStr(28), ResStr(29), ResStr(30) },
                              new List<string> { model.PrgNo, model.BlockNo.ToString(),
                                  ResStr(31).FormatStr(model.Duration) });
        }

        /// <summary>
        /// 位置ラベルを表示する位置を得る
        /// </summary>
        /// <param name="pt"></param>
        /// <param name="size"></param>
        /// <returns></returns>
        Point CreatePosLabelLocation(Point pt, Size size)
        {
            // The label is placed 20 px right of and below the cursor, then pulled back inside the
            // graph. For example, with a graph width of 500, X = 450 and a label width of 100,
            // delta is 50 and X becomes 400.
            var p2 = pt.GetOffset(20, 20);

            if(p2.X + size.Width > modelGraph.Width)
            {
                int delta = p2.X + size.Width - modelGraph.Width;
                p2 = new Point(p2.X - delta, p2.Y);
            }
            if(p2.Y + size.Height > modelGraph.Height)
            {
                int delta = p2.Y + size.Height - modelGraph.Height;
                p2 = new Point(p2.X, p2.Y - delta);
            }

            return p2;
        }

        /// <summary>
        /// 中断データ・リストを更新
        /// </summary>
        void DrawPauseDataGridView()
        {
            var d = _seq.ViewModel.CurrentProcessPauseList;
            // RowCount is set first so that each row index written below exists. Rows beyond the
            // new list are dropped.
            pauseDgv.RowCount = d.Count;
            foreach (var (data, index) in d.AndIndex())
            {
                pauseDgv[clmStartDate, index].Value = data.StartDate.ToYYYYMMDD_HHMMSS();
                pauseDgv[clmPauseTime, index].Value = data.PauseTime.ToString("F1");
                pauseDgv[clmWorkerLinkWorkingTime, index].Value = data.WorkerLinkWorkingTime.ToString("F1");
            }
            pauseDgv.AutoResizeRows(DataGridViewAutoSizeRowsMode.AllCells);
        }

        void DrawPauseHistogram()
        {
            histogram.Series.Clear();

            var (label, frequency) = _seq.ViewModel.CreatePauseHistogramData();
            if (label.Any())
            {
                // 棒グラフ
                var bar = histogram.AddBarSeries(label.Indexes().ToList(), frequency, label, Color.FromArgb(27, 188, 155));
                bar.BarWidthPercent = 100;
                bar.Pen.Transparency = 100;

                // This mirrors the -0.5 minimum, so the last bar also gets half a bar of margin.
                histogram.XAxis.Maximum = label.Count - 0.5;
                // The Y maximum is rounded up to the next multiple of 10 above the highest
                // frequency. For example, 23 becomes 30, and an exact 20 also becomes 30.
                histogram.YAxis.Maximum = frequency.Max() + (10 - frequency.Max() % 10);
            }
            else
            {
                // With no pause data, a placeholder series and fixed 0..10 axes keep the empty
                // chart laid out.
                histogram.AddDummySeries();

                histogram.XAxis.Maximum = 10 + 0.5;
                histogram.YAxis.Maximum = 10;
            }

            histogram.Refresh();
        }

        private void btnRefresh_Click(object sender, EventArgs e)
        {
            // The zoom is reset first, so the redraw triggered by the sequence shows the whole
            // model.
            _zoomRate = 1;
            _seq.Refresh();
        }

        private void btnModelSelect_Click(object sender, EventArgs e)
        {
            _seq.SelectModel();
        }

        private void btnUpdateModel_Click(object sender, EventArgs e)
        {
            // The edited value is written into the selected frame before the sequence is asked to
            // update the model.
            _seq.ViewModel.SelectedModelInfo.Duration = numFrameDuration.Value.ToDbl();

            _seq.UpdateMcProcessModel();
        }

        private void modelGraph_MouseClick(object sender, MouseEventArgs e)
        {
            // Only a left click counts. A press that moved 10 px or more was a pan, so it does not
            // change the selection.
            if (e.Button != MouseButtons.Left)
                return;
            if (modelGraph.MouseLeftDownDistance >= 10)
                return;

            // クリックしたパーツを選択

            var s1 = modelGraph.Series.ToList().FirstOrDefault(s => s.IsHit(e.X, e.Y));
            // The first hit shape is used. Because all three shapes of a frame share the same Tag,
            // clicking either the background or a label selects that frame.
            if (s1 == null)
                return;

            _seq.ChangeSelectedModelInfo(s1.Tag as McProcessModelInfo);
        }

        private void btnGraphZoomIn_Click(object sender, EventArgs e)
        {
            // Zoom steps double or halve the rate. The button enabling in DrawModelGraph keeps the
            // result between 1 and 128.
            DrawModelGraph(_zoomRate * 2);
        }

        private void btnGraphZoomOut_Click(object sender, EventArgs e)
        {
            DrawModelGraph(_zoomRate / 2);
        }

        private void Form_SizeChanged(object sender, EventArgs e)
        {
            // Resizing redraws so the graph and grid are laid out for the new size.
            Draw();
        }

        private void editor_ConfigToCtl(object sender, EventArgs e)
        {
            // Copies the configured machine into the selector when the editor loads values into
            // the controls.
            mcSelectCtrl.McInfo = _seq.Config.Mc;
        }

        private void editor_CtlToConfig(object sender, EventArgs e)
        {
            // Copies the selector's machine back into the config when the editor reads the
            // controls.
            _seq.Config.Mc = mcSelectCtrl.McInfo;
        }

        private void editor_Validate(object sender, EventArgs e)
        {
            // Validation is done by the config object itself.
            _seq.Config.Validate();
        }

        private void editor_AfterUpdate(object sender, EventArgs e)
        {
            // After the editor applies a change, the whole form is redrawn from the sequence's
            // state.
            Draw();
        }

        private void ctrl_Change(object sender, EventArgs e)
        {
            // Any bound control change goes through the editor, which leads to CtlToConfig,
            // Validate and AfterUpdate.
            editor.Update();
        }

        private void btmAddManual_Click(object sender, EventArgs e)
        {
            // The file dialog starts in the user's desktop folder. Cancelling yields a blank path,
            // which ends the handler without changes.
            string filePath = Utils.SelectReadFile(this, "*", Environment.SpecialFolder.DesktopDirectory.Path() + "\\", true);

            if (filePath.IsNullOrWhiteSpace())
                return;

            Skin.Progress(ResStr(32), () =>
            {
                // Adding the manual runs under a progress dialog.
                _seq.AddManual(filePath);
            });
        }

        private void btnDeleteManual_Click(object sender, EventArgs e)
        {
            _seq.DeleteManual(false);
        }

        private void lblManual_LinkClicked(object sender, LinkLabelLinkClickedEventArgs e)
        {
            Skin.Progress(ResStr(33), () =>
            {
                // Opening the manual runs under a progress dialog.
                _seq.OpenManual();
            });
        }

        /// <summary>
        /// Looks up localized text by number in this form's resource section.
        /// </summary>
        static string ResStr(int no) => ViewerPlugin.ResStr.Get("ModelEditForm", no);
    }
}
