/*
 * Provides the window for tool life. RefreshData reads tool lives, process info and schedules
 * under a progress display, then UpdateCtrl redraws the toggle, the sort combos, the grid and the
 * chart on the UI thread. Sort settings and machine selection live in the seq's Config. The
 * _drawing flag stops the control events from treating UpdateCtrl's own changes as user input.
 * Reset requests go straight to the service and are followed by a refresh. The dashboard's
 * machine-select action and the machine button both replace the selection and refresh.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using GalleVio.SqlServerModel;
using Ralvero.Common.Data;
using Ralvero.Common.UI;
using Ralvero.VALVARIO.KMLib;
using Ralvero.VALVARIO.KMLib.AppDashBoards;
using Ralvero.VALVARIO.KMLib.Controls;
using Ralvero.VALVARIO.KMLib.Forms;
using Ralvero.VALVARIO.KMVL.AppDashboards;
using Ralvero.VALVARIO.ViewerPluginBase;

namespace Ralvero.VALVARIO.ToolLifeMonitor.Forms
{
    /// <summary>
    /// 工具寿命モニター: the tool lives of the selected machines (one row a tool, a machine without tools keeps one
    /// row), resetting a tool's life while resets are enabled, and the machines' schedule chart.
    /// </summary>
    internal class MonitorForm : MdiChildFormBase, IDashboardApp
    {
        private readonly ToolMonitorSeq _seq;
        private readonly KmButton btnSelectMc = new KmButton() { Dock = DockStyle.Left, Width = 120 };
        private readonly PrimaryButton btnRefresh = new PrimaryButton() { Dock = DockStyle.Left, Width = 100 };
        /// <summary>
        /// The checkbox looks like a toggle button, and its checked state mirrors whether resets
        /// are enabled.
        /// </summary>
        private readonly CheckBox chkResetEnabled = new CheckBox() { Dock = DockStyle.Left, Width = 220, Appearance = Appearance.Button, TextAlign = ContentAlignment.MiddleCenter };
        private readonly ComboBox cboSortItem = new ComboBox() { Dock = DockStyle.Right, Width = 140, DropDownStyle = ComboBoxStyle.DropDownList };
        private readonly ComboBox cboSortOrder = new ComboBox() { Dock = DockStyle.Right, Width = 100, DropDownStyle = ComboBoxStyle.DropDownList };
        private readonly KmDataGridView dgvTools = new KmDataGridView() { Dock = DockStyle.Fill };
        /// <summary>
        /// Each row's reset button is shown in this column. Its caption changes to resource 18 once
        /// a reset is pending.
        /// </summary>
        private readonly DataGridViewButtonColumn clmReset = new DataGridViewButtonColumn() { Name = "clmReset", Width = 90 };
        private readonly Panel pnlChart = new DoubleBufferPanel() { Dock = DockStyle.Bottom, Height = 220 };
        /// <summary>
        /// This flag is true while UpdateCtrl sets the controls. The change handlers check it so
        /// they do not write settings back or redraw again.
        /// </summary>
        private bool _drawing;

        public MonitorForm(ToolMonitorSeq seq)
        {
            _seq = seq;
            Text = ResStr(1);
            btnSelectMc.Text = ResStr(2);
            btnRefresh.Text = ResStr(3);
            chkResetEnabled.Text = ResStr(4);
            // The combo index is cast straight to ToolSortItem, so the order of these items must
            // match the enum.
            cboSortItem.Items.AddRange(new object[] { ResStr(5), ResStr(6) });
            // Index 0 means ascending and index 1 means descending.
            cboSortOrder.Items.AddRange(new object[] { ResStr(7), ResStr(8) });

            dgvTools.ReadOnly = true;
            dgvTools.AllowUserToAddRows = false;
            dgvTools.RowHeadersVisible = false;
            dgvTools.SelectionMode = DataGridViewSelectionMode.FullRowSelect;
            // These names identify the data columns, and the numbers are their header resources.
            foreach (var (name, no) in new[] { ("clmMc", 9), ("clmPath", 10), ("clmToolNo", 11), ("clmToolName", 12), ("clmLife", 13), ("clmCurrent", 14), ("clmPercent", 15) })
            {
                dgvTools.Columns.Add(name, ResStr(no));
            }
            clmReset.HeaderText = ResStr(16);
            dgvTools.Columns.Add(clmReset);
            dgvTools.CellContentClick += dgvTools_CellContentClick;

            pnlTool.Controls.AddRange(new Control[] { cboSortItem, cboSortOrder, chkResetEnabled, btnRefresh, btnSelectMc });
            pnlMain.Controls.Add(dgvTools);
            // The splitter lets the user resize the grid against the chart panel at the bottom.
            pnlMain.Controls.Add(new Splitter() { Dock = DockStyle.Bottom });
            pnlMain.Controls.Add(pnlChart);
            ConfigPanelVisible = false;
            // When the seq runs as a dashboard app, the tool panel is hidden.
            ToolPanelVisible = !_seq.IsDashboardApp;
            AppValuesFunc = () => _seq.AppValues;

            btnSelectMc.Click += btnSelectMc_Click;
            btnRefresh.Click += (_, _) => RefreshData(true);
            chkResetEnabled.CheckedChanged += chkResetEnabled_CheckedChanged;
            cboSortItem.SelectedIndexChanged += (_, _) => { if (!_drawing) { ToolSortItem = (ToolSortItem)cboSortItem.SelectedIndex; DrawTools(); } };
            cboSortOrder.SelectedIndexChanged += (_, _) => { if (!_drawing) { ToolSortOrder = cboSortOrder.SelectedIndex == 0 ? SortOrder.Ascending : SortOrder.Descending; DrawTools(); } };
            pnlChart.Paint += pnlChart_Paint;
            // The first load does not force the hourly-limited forecast data to update.
            Shown += (_, _) => RefreshData(false);
            Gui.Init(this);
        }

        public override string MenuId => ViewerPlugin.MenuId;

        /// <summary>
        /// The sort settings are kept in the seq's Config instead of on the form.
        /// </summary>
        public ToolSortItem ToolSortItem
        {
            get => _seq.Config.ToolSortItem;
            set => _seq.Config.ToolSortItem = value;
        }

        public SortOrder ToolSortOrder
        {
            get => _seq.Config.ToolSortOrder;
            set => _seq.Config.ToolSortOrder = value;
        }

        public AppDashboardSeq DashboardSeq => _seq.DashboardSeq;

        /// <summary>Reads the tool lives, the process infos and the schedules of the selected machines and redraws.</summary>
        public void RefreshData(bool force)
        {
            try
            {
                // The three reads run in this order under a progress display. The schedules read
                // last.
                Skin.Progress(ResStr(17), () =>
                {
                    _seq.RefreshToolLifeList();
                    _seq.GetProcessToolInfo(force);
                    _seq.ChartsSeq.Refresh(force);
                });
            }
            catch (Exception x)
            {
                Program.ShowErrMsgBox(x);
            }
            // This runs even after an error, so the window shows whatever data was read.
            UpdateCtrl(_seq.ToolLifeResetEnabled);
        }

        /// <summary>Redraws the window (from any thread); enabled: whether tool lives may be reset.</summary>
        public void UpdateCtrl(bool enabled)
        {
            // Code can call this from any thread, so the work is marshalled to the UI thread when
            // needed.
            this.InvokeIfRequired(() =>
            {
                _drawing = true;
                chkResetEnabled.Checked = enabled;
                cboSortItem.SelectedIndex = (int)ToolSortItem;
                cboSortOrder.SelectedIndex = ToolSortOrder == SortOrder.Descending ? 1 : 0;
                _drawing = false;
                DrawTools();
                pnlChart.Invalidate();
            });
        }

        private void DrawTools()
        {
            // Only requests that are not yet completed count as pending.
            var resets = _seq.GetToolLifeResetInfos().Where(x => x.IsCompleted.Not()).ToList();
            dgvTools.Rows.Clear();
            foreach (var pair in _seq.CreateDgvDatas())
            {
                // The lives are sorted ascending and then reversed for descending. For example,
                // life percents 20, 95 and 110 become 110, 95 and 20.
                var lives = ToolSortItem == ToolSortItem.LifePercent ? pair.Value.OrderBy(x => x.LifePercent).ToList() : pair.Value.OrderBy(x => x.ToolNo).ToList();
                if (ToolSortOrder == SortOrder.Descending) lives.Reverse();
                if (lives.Any().Not())
                {
                    // A machine path with no tools still gets a row with empty cells. The path
                    // number is shown counted from 1.
                    dgvTools.Rows.Add(pair.Key.McInfo.Name, pair.Key.PathNo + 1, "", "", "", "", "", "");
                    continue;
                }
                foreach (var life in lives)
                {
                    var requested = resets.Any(x => x.McId == life.McId && x.PathNo == life.PathNo && x.ToolNo == life.ToolNo);
                    var index = dgvTools.Rows.Add(pair.Key.McInfo.Name, pair.Key.PathNo + 1, life.ToolNo, life.ToolName,
                        life.DisplayConfigLifeValue, life.CurrentLifeValue, life.LifePercent.ToString("0.0"), requested ? ResStr(18) : ResStr(16));
                    // The row keeps its ToolLife so the click handler can build the reset request.
                    dgvTools.Rows[index].Tag = life;
                    // A tool at or past its life is marked.
                    if (life.LifePercent >= 100) dgvTools.Rows[index].DefaultCellStyle.ForeColor = Color.Red;
                }
            }
            // The reset column is hidden while resets are disabled.
            clmReset.Visible = _seq.ToolLifeResetEnabled;
        }

        private void dgvTools_CellContentClick(object sender, DataGridViewCellEventArgs e)
        {
            // Clicks are ignored on header rows, on any column other than reset, and while resets
            // are disabled.
            if (e.RowIndex < 0 || e.ColumnIndex != clmReset.Index || _seq.ToolLifeResetEnabled.Not()) return;
            if (!(dgvTools.Rows[e.RowIndex].Tag is ToolLife life)) return;
            if (MsgBox.Show(ResStr(19).FormatStr(life.ToolNo, life.ToolName), Text, MsgBoxButtons.OkCancel).IsNotOk()) return;
            try
            {
                Program.Viewer.Service.ToolLifeResetRequest(new List<ToolLifeResetInfo>()
                {
                    new ToolLifeResetInfo() { McId = life.McId, PathNo = life.PathNo, ToolNo = life.ToolNo, RequestDate = DateTime.Now, RequestUser = Program.Viewer.Service.UserLocationInfo?.OperationUser ?? "" },
                });
            }
            catch (Exception x)
            {
                Program.ShowErrMsgBox(x);
            }
            // The grid is refreshed even when the request failed, so it shows the service's
            // current state.
            RefreshData(false);
        }

        private void chkResetEnabled_CheckedChanged(object sender, EventArgs e)
        {
            if (_drawing) return;
            _seq.SetToolLifeResetEnabled(chkResetEnabled.Checked);
            // The toggle is redrawn from the seq's value, so if the seq did not accept the change,
            // the checkbox returns to its previous state.
            UpdateCtrl(_seq.ToolLifeResetEnabled);
        }

        private void btnSelectMc_Click(object sender, EventArgs e)
        {
            using (var form = new KmListSelectForm<MachineInfo>() { Text = ResStr(2), Message = ResStr(2), MultiSelect = true, Values = _seq.Mcs, ValueNameSelector = x => x.Name })
            {
                form.SetSelectedValues(_seq.SelectedMcInfos);
                if (form.ShowDialog(this) != DialogResult.OK) return;
                // The chosen machines are saved to Config and then reloaded with a forced refresh.
                // The dashboard is told about the new selection.
                _seq.Config.SelectedMcs = form.GetSelectedValues().Select(x => x.McId).ToList();
            }
            RefreshData(true);
            DashboardSeq.UpdateAction(new UpdateActionArgs(UpdateActionType.McSelect, _seq.Config.SelectedMcs.ToList(), DashboardSeq));
        }

        /// <summary>One row a machine (those GetTargetMcs gives): its schedule bars between the chart's ends, and a line at now.</summary>
        private void pnlChart_Paint(object sender, PaintEventArgs e)
        {
            var g = e.Graphics;
            g.Clear(Gui.BackColor);
            var from = _seq.ChartsSeq.ChartFrom;
            var to = _seq.ChartsSeq.ChartTo;
            // The left 160 pixels hold the machine names, and each machine gets a 24-pixel row.
            const int nameWidth = 160, rowHeight = 24;
            var width = pnlChart.ClientSize.Width - nameWidth - 8;
            // If the panel is too narrow to leave any room for bars, nothing is drawn.
            if (width <= 0) return;
            // This maps a time linearly between from and to. For example, with a 24-hour range
            // (1440 minutes) and a width of 800, a time 6 hours after from gives 160 + 360/1440 ×
            // 800 = 360.
            float X(DateTime d) => nameWidth + (float)((d - from).TotalMinutes / (to - from).TotalMinutes * width);
            using (var text = new SolidBrush(Gui.TextColor))
            using (var calc = new SolidBrush(Color.FromArgb(160, Gui.AccentColor)))
            using (var plan = new SolidBrush(Gui.AccentColor))
            {
                var y = 4;
                foreach (var mc in _seq.GetTargetMcs())
                {
                    g.DrawString(mc.Name, Font, text, 4, y + 4);
                    // Only bars that overlap the chart's range are drawn.
                    foreach (var bar in _seq.ChartsSeq.GetScheduleBars(mc.McId).Where(x => x.ProcessEnd > from && x.ProcessStart < to))
                    {
                        // The bar is clipped to the plot area and kept at least 1 pixel wide.
                        // Forecast bars use the semi-transparent accent brush, and registered
                        // schedules use the solid one.
                        var x1 = Math.Max(X(bar.ProcessStart), nameWidth);
                        var x2 = Math.Min(X(bar.ProcessEnd), nameWidth + width);
                        g.FillRectangle(bar.IsCalcSchedule ? calc : plan, x1, y + 3, Math.Max(x2 - x1, 1), rowHeight - 6);
                    }
                    y += rowHeight;
                }
                // A red line marks the current time.
                var now = X(DateTime.Now);
                g.DrawLine(Pens.Red, now, 0, now, pnlChart.Height);
            }
        }

        /// <summary>
        /// Every dashboard update is handled as a machine selection.
        /// </summary>
        public void UpdateAction(UpdateActionArgs args) => SelectMcAction(args);

        public void SelectMcAction(UpdateActionArgs args)
        {
            // The dashboard's machine ids replace the selection, and the data is reloaded without
            // forcing.
            _seq.Config.SelectedMcs = args.McIdList.ToList();
            RefreshData(false);
        }

        /// <summary>
        /// This window never opens the time chart, so it always returns false.
        /// </summary>
        public bool OpenTimeChartAction(OpenTimeChartActionArgs args) => false;

        private static string ResStr(int no) => ViewerPlugin.ResStr.Get(nameof(MonitorForm), no);

        /// <summary>A panel drawn without flicker.</summary>
        private class DoubleBufferPanel : Panel
        {
            public DoubleBufferPanel()
            {
                // Double buffering removes flicker. ResizeRedraw repaints the whole chart when its
                // size changes.
                DoubleBuffered = true;
                ResizeRedraw = true;
            }
        }
    }
}
