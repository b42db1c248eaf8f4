/*
 * A WinForms navigation screen that edits one transfer-link configuration. It has a shared section
 * (name, enabled flag, notification addresses, three minute values) and a per-machine section for
 * the machine picked in the left-hand list. Values move between EditSeq.EditLinkInfo and the
 * controls through an EditorFlow, which is rebuilt each time the editor component raises
 * ConfigToCtl or CtlToConfig. SelectedMcId chooses which McConfigs entry the per-machine controls
 * read and write, and Initializing mutes selection handling while the list is filled. Finishing
 * runs CheckConfig, asks for confirmation, then calls Seq.EditEnd.
 */
#region
using Ralvero;
using Ralvero.Common.Data;
using Ralvero.Common.UI;
using Ralvero.VALVARIO.KMLib;
using Ralvero.VALVARIO.KMLib.Controls;
using Ralvero.VALVARIO.KMLib.Forms;
using Ralvero.VALVARIO.ViewerPluginBase;
using GalleVio;
using GalleVio.SqlServerModel;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows.Forms;
using static Ralvero.VALVARIO.TransferRobotArmLinkPlugin.ViewerPlugin;
using static Ralvero.VALVARIO.TransferRobotArmLinkPlugin.ViewerPlugin.ResStr;
#endregion


namespace Ralvero.VALVARIO.TransferRobotArmLinkPlugin.Ctrls

{
    internal class ConfigEditCtrl : NavigationBase
    {
        #region コンストラクタ
        public override bool IsLargeArea => true;
        public override bool CanUseNextButton => false;
        /// <summary>
        /// McId of the selected list row; empty means no machine is selected, which hides the
        /// per-machine panel and skips per-machine reads and writes in EditorFlow.
        /// </summary>
        private string SelectedMcId { get; set; } = "";

        public ConfigEditCtrl()
        {
            InitializeComponent();

            // Every visible caption, label and button text is replaced here from the
            // "ConfigEditCtrl" resource section (numbers 10 to 38), overwriting the placeholder
            // texts set in InitializeComponent.
            caption2.Text = Get("ConfigEditCtrl", 10);
            caption1.Text = Get("ConfigEditCtrl", 11);
            label1.Text = Get("ConfigEditCtrl", 12);
            label18.Text = Get("ConfigEditCtrl", 13);
            label15.Text = Get("ConfigEditCtrl", 14);
            label16.Text = Get("ConfigEditCtrl", 15);
            caption5.Text = Get("ConfigEditCtrl", 16);
            label13.Text = Get("ConfigEditCtrl", 17);
            bolStopLinkEnabled.FalseText = Get("ConfigEditCtrl", 18);
            bolStopLinkEnabled.TrueText = Get("ConfigEditCtrl", 19);
            label14.Text = Get("ConfigEditCtrl", 20);
            label11.Text = Get("ConfigEditCtrl", 21);
            label12.Text = Get("ConfigEditCtrl", 22);
            caption4.Text = Get("ConfigEditCtrl", 23);
            label7.Text = Get("ConfigEditCtrl", 24);
            label8.Text = Get("ConfigEditCtrl", 25);
            label5.Text = Get("ConfigEditCtrl", 26);
            label6.Text = Get("ConfigEditCtrl", 27);
            label4.Text = Get("ConfigEditCtrl", 28);
            label3.Text = Get("ConfigEditCtrl", 29);
            label2.Text = Get("ConfigEditCtrl", 30);
            label10.Text = Get("ConfigEditCtrl", 31);
            bolEnabled.FalseText = Get("ConfigEditCtrl", 32);
            bolEnabled.TrueText = Get("ConfigEditCtrl", 33);
            label9.Text = Get("ConfigEditCtrl", 34);
            label17.Text = Get("ConfigEditCtrl", 35);
            caption3.Text = Get("ConfigEditCtrl", 36);
            btnCancel.Text = Get("ConfigEditCtrl", 37);
            btnEnd.Text = Get("ConfigEditCtrl", 38);
        }
        #endregion

        #region プロパティ
        private TransferLinkInfoConfig InfoConfig => EditSeq.EditLinkInfo;
        /// <summary>
        /// A new flow is built on every access, and its lambdas read SelectedMcId when they run, so
        /// a sync always targets the machine selected at that moment.
        /// </summary>
        private EditorFlow<EditSeq> EditorFlow
        {
            get
            {
                var ret = new EditorFlow<EditSeq>(EditSeq);
                ret.Add(bolEnabled, x => x.EditLinkInfo.IsEnabled);
                ret.Add(txtInfoName, x => x.EditLinkInfo.InfoName);
                ret.AddConfigToCtl(() =>
                {
                    numPreMoveTime.SetRange(EditSeq.EditLinkInfo.MinRange);
                    numStandbyTimeout.SetRange(EditSeq.EditLinkInfo.MinRange);
                    numOutStopForecastTime.SetRange(EditSeq.EditLinkInfo.MinRange);

                    // The format has three sections (positive;negative;zero), so 5 shows "5", 0
                    // shows "0", and a stored -1 shows as an empty box.
                    numPreMoveTime.Text = EditSeq.EditLinkInfo.PreMovementMinForStop.ToString("0;'';0");
                    numStandbyTimeout.Text = EditSeq.EditLinkInfo.StandbyTimeoutMin.ToString("0;'';0");
                    numOutStopForecastTime.Text = EditSeq.EditLinkInfo.OutStopForecastMin.ToString("0;'';0");

                    if (!SelectedMcId.IsNullOrEmpty())
                    {
                        // The indexer lookup relies on SelectedMcId being a key of McConfigs; the
                        // ids come from the row tags filled in ConfigEditCtrl_Load.
                        var mc = InfoConfig.McConfigs[SelectedMcId];
                        numWaitStationNo.SetRange(InfoConfig.StationNoRange);
                        numWaitStationNo.Text = mc.StandbyStationNo.ToString("0;'';0");

                        //各設備情報設定
                        bolStopLinkEnabled.Value = mc.ProcessStopLinkEnabled;
                        numStopStationNo.Text = mc.ProcessStopStationNo.ToString("0;'';0");
                        numStopStyleNo.Text = mc.ProcessStopExecStyleNo.ToString("0;'';0");
                    }
                    Draw();
                });
                ret.AddCtlToConfig(() =>
                {
                    // -1 is passed as the default for the conversion; CheckConfig reports negative
                    // per-machine numbers as missing input.
                    EditSeq.EditLinkInfo.PreMovementMinForStop = numPreMoveTime.Text.ToDbl(-1);
                    EditSeq.EditLinkInfo.StandbyTimeoutMin = numStandbyTimeout.Text.ToDbl(-1);
                    EditSeq.EditLinkInfo.OutStopForecastMin = numOutStopForecastTime.Text.ToDbl(-1);

                    //各設備の情報を更新
                    if (!SelectedMcId.IsNullOrEmpty())
                    {
                        var mc = InfoConfig.McConfigs[SelectedMcId];
                        mc.StandbyStationNo = numWaitStationNo.Text.ToInt(-1);

                        mc.ProcessStopLinkEnabled = bolStopLinkEnabled.Value;
                        mc.ProcessStopStationNo = numStopStationNo.Text.ToInt(-1);
                        mc.ProcessStopExecStyleNo = numStopStyleNo.Text.ToInt(-1);
                    }
                });
                return ret;
            }
        }

        private void ConfigEditCtrl_Load(object sender, EventArgs e)
        {
            // Setting RowCount and ClearSelection below can raise SelectionChanged, and this flag
            // makes dgvMcList_SelectionChanged return early during that.
            Initializing = true;

            lblTransferRobot.Text = EditSeq.TransferRobot.Name;

            //設備リスト
            dgvMcList.RowCount = EditSeq.LinkMachineryList.Count;
            for (int r = 0; r < EditSeq.LinkMachineryList.Count; r++)
            {
                var mc = EditSeq.LinkMachineryList[r];
                var slot = dgvMcList.Rows[r];
                slot.Cells[0].Value = mc.Name;
                // The row Tag carries the McId that dgvMcList_SelectionChanged reads back to set
                // SelectedMcId.
                slot.Tag = mc.McId;
            }
            // The list starts with nothing selected, so Draw shows the warning panel instead of
            // the per-machine settings.
            dgvMcList.ClearSelection();
            SelectedMcId = "";

            // Loads the configuration into the controls once the list and selection are in place.
            editor.Update(false);
            Initializing = false;
        }
        #endregion

        #region プロパティ
        public bool Initializing { get; set; }
        #endregion

        #region 個別イベント
        private void btnCancel_Click(object sender, EventArgs e)
        {
            Seq.EditCancel(EditSeq.IsNew);
        }

        private void btnEnd_Click(object sender, EventArgs e)
        {
            // 入力チェック
            var msg = CheckConfig();
            // Each message is formatted with ResStr(2), the results are joined by newlines, and
            // the block is inserted into ResStr(1); with two problems the box shows two formatted
            // lines.
            if (msg.Any())
            {
                Program.ShowErrMsgBox(ResStr(1).FormatStr(msg.Select(x => string.Format(ResStr(2), x)).JoinStr("\n")));
                return;
            }

            // 登録確認
            if (MsgBox.Show(ResStr(3), ResStr(4), MsgBoxButtons.YesCancel).IsNotOk()) return;

            // Reached only after validation returns no messages and the user confirms the dialog.
            Seq.EditEnd();
        }
        #endregion

        /// <summary>
        /// Returns one message per problem; an empty list means the config may be saved. Every
        /// entry in McConfigs is checked, not only the selected one. For example, a machine with
        /// StandbyStationNo -1 and stop link disabled yields one message, while its stop numbers
        /// are not checked.
        /// </summary>
        private List<string> CheckConfig()
        {
            var ret = new List<string>();
            if (InfoConfig.InfoName.IsNullOrWhiteSpace())
            {
                ret.Add(ResStr(5));
            }
            foreach (var (id, mc) in InfoConfig.McConfigs)
            {
                // The machine name for the messages is looked up in Seq.Mcs by the McConfigs key.
                var name = Seq.Mcs.FirstOrDefault(x => x.McId == id).Name;
                if (mc.StandbyStationNo < 0) ret.Add(ResStr(6).FormatStr(name));
                if (mc.ProcessStopLinkEnabled)
                {
                    if (mc.ProcessStopStationNo < 0) ret.Add(ResStr(7).FormatStr(name));
                    if (mc.ProcessStopExecStyleNo < 0) ret.Add(ResStr(8).FormatStr(name));
                }
            }
            return ret;
        }

        protected override void DrawInner()
        {
            // The label uses " , " between addresses and the tooltip uses ","; the label has
            // AutoEllipsis, so the tooltip is where a long list can be read in full.
            lblErrAddress.Text = EditSeq.EditLinkInfo.NotificationAddressList.JoinStr(" , ");
            toolTip.SetToolTip(lblErrAddress, EditSeq.EditLinkInfo.NotificationAddressList.JoinStr(","));
            // The warning panel and the per-machine panel are shown in turn: exactly one is
            // visible for any value of SelectedMcId.
            pnlMcConfigWarning.Visible = SelectedMcId.IsNullOrEmpty();
            pnlMcConfig.Visible = !SelectedMcId.IsNullOrEmpty();
            if(!SelectedMcId.IsNullOrEmpty())
            {
                var mcConfig = InfoConfig.McConfigs[SelectedMcId];
                // The stop settings sub-panel follows the selected machine's
                // ProcessStopLinkEnabled, so toggling that box hides or reveals the stop station
                // and style fields after the next Draw.
                pnlStopConfig.Visible = mcConfig.ProcessStopLinkEnabled;
            }
        }

        private void dgvMcList_SelectionChanged(object sender, EventArgs e)
        {
            if (Initializing) return;

            try
            {
                // An empty selection clears the current machine; the finally block still redraws
                // so the panels switch.
                if (dgvMcList.SelectedRows.Count <= 0)
                {
                    SelectedMcId = "";
                    return;
                }
                var row = dgvMcList.SelectedRows[0];
                var mcId = row.TagOrDefault<string>();
                // A row without a valid index or without an McId Tag is treated the same as no
                // selection.
                if (row.Index < 0 || mcId.IsNullOrEmpty())
                {
                    SelectedMcId = "";
                    return;
                }
                SelectedMcId = mcId;

                // Loads the newly selected machine's values into the per-machine controls; edits
                // to the previous machine were already written back when its controls raised
                // Validated or ValueChanged.
                editor.Update(false);
            }
            finally
            {
                // Runs on every path, including the early returns, so panel visibility always
                // matches SelectedMcId.
                Draw();
            }
        }

        private void editor_ConfigToCtl(object sender, EventArgs e)
        {
            // Draw is called again after the flow, whose own config-to-control step also draws, so
            // visibility reflects the values just loaded.
            EditorFlow.ConfigToCtl();
            Draw();
        }

        private void editor_CtlToConfig(object sender, EventArgs e)
        {
            EditorFlow.CtlToConfig();
        }

        /// <summary>
        /// Attached to Validated on the text and numeric boxes and to ValueChanged on both bool
        /// boxes, so any committed edit goes through the editor.
        /// </summary>
        private void ctrl_Change(object sender, EventArgs e)
        {
            editor.Update();
        }

        private void btnEditAddress_Click(object sender, EventArgs e)
        {
            // The input dialog accepts every entry, since the validator returns true for all rows.
            var list = InputDataGridViewForm<string>.Show(
            this,
            Get("ConfigEditCtrl", 9),
            EditSeq.EditLinkInfo.NotificationAddressList,
            x => true
            );
            // A null result leaves the stored address list unchanged; otherwise the returned list
            // replaces it.
            if (list != null)
            {
                EditSeq.EditLinkInfo.NotificationAddressList = list;
            }
            // Refreshes the controls either way, so the address label and tooltip show the current
            // list.
            editor.Update(false);
        }

        private static string ResStr(int no)
        {
            // Resource numbers used by this helper: 1 and 2 for the error box layout, 3 and 4 for
            // the confirmation, and 5 to 8 for the CheckConfig messages.
            return ViewerPlugin.ResStr.Get("ConfigEditCtrl", no);
        }

        #region デザイナ
        private System.ComponentModel.IContainer components;
        private System.Windows.Forms.Panel panel2;
        private System.Windows.Forms.Panel panel1;
        private Ralvero.Common.UI.PanelEx panelEx1;
        private System.Windows.Forms.Label lblTransferRobot;
        private Ralvero.Common.UI.Caption caption1;
        private Ralvero.Common.UI.Caption caption2;
        private Ralvero.VALVARIO.KMLib.Controls.KmDataGridView dgvMcList;
        private System.Windows.Forms.DataGridViewTextBoxColumn clmMcName;
        private System.Windows.Forms.Panel panel3;
        private Ralvero.Common.UI.LinerPanel linerPanel1;
        private Ralvero.VALVARIO.KMLib.Controls.KmButton btnCancel;
        private Ralvero.VALVARIO.KMLib.Controls.KmButton btnEnd;
        private Ralvero.Common.UI.LinerPanel linerPanel2;
        private Ralvero.Common.UI.Caption caption4;
        private Ralvero.Common.UI.Caption caption3;
        private Ralvero.Common.UI.Editor editor;
        private System.Windows.Forms.Panel pnlMcConfigWarning;
        private System.Windows.Forms.Label label1;
        private System.Windows.Forms.Panel pnlMcConfig;
        private System.Windows.Forms.Panel pnlConfig;
        private Ralvero.Common.UI.LinerPanel linerPanel3;
        private System.Windows.Forms.Label label2;
        private Ralvero.Common.UI.LinerPanel linerPanel5;
        private System.Windows.Forms.Label label5;
        private System.Windows.Forms.Label label6;
        private Ralvero.Common.UI.LinerPanel linerPanel4;
        private System.Windows.Forms.Label label4;
        private System.Windows.Forms.Label label3;
        private Ralvero.Common.UI.LinerPanel linerPanel6;
        private System.Windows.Forms.Label label7;
        private System.Windows.Forms.Label label8;
        private Ralvero.Common.UI.LinerPanel linerPanel7;
        private Ralvero.Common.UI.BoolBox bolEnabled;
        private System.Windows.Forms.Label label9;
        private System.Windows.Forms.Label label10;
        private Ralvero.Common.UI.NumericBox numPreMoveTime;
        private Ralvero.Common.UI.NumericBox numOutStopForecastTime;
        private Ralvero.Common.UI.NumericBox numStandbyTimeout;
        private Ralvero.Common.UI.LinerPanel linerPanel8;
        private System.Windows.Forms.Label label11;
        private Ralvero.Common.UI.NumericBox numWaitStationNo;
        private System.Windows.Forms.Label label12;
        private Ralvero.Common.UI.PanelEx panelEx2;
        private System.Windows.Forms.Panel pnlStopConfig;
        private Ralvero.Common.UI.Caption caption5;
        private Ralvero.Common.UI.LinerPanel linerPanel9;
        private System.Windows.Forms.Label label13;
        private Ralvero.Common.UI.BoolBox bolStopLinkEnabled;
        private System.Windows.Forms.Label label14;
        private Ralvero.Common.UI.LinerPanel linerPanel11;
        private Ralvero.Common.UI.NumericBox numStopStyleNo;
        private System.Windows.Forms.Label label18;
        private Ralvero.Common.UI.LinerPanel linerPanel10;
        private System.Windows.Forms.Label label15;
        private Ralvero.Common.UI.NumericBox numStopStationNo;
        private System.Windows.Forms.Label label16;
        private Ralvero.Common.UI.LinerPanel linerPanel12;
        private System.Windows.Forms.TextBox txtInfoName;
        private System.Windows.Forms.Label label17;
        private System.Windows.Forms.Button btnEditAddress;
        private System.Windows.Forms.Label lblErrAddress;
        private System.Windows.Forms.ToolTip toolTip;

        protected override void Dispose(bool disposing)
        {
            if (disposing && components != null)
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        /// <summary>
        /// Builds the layout: the machine list on the left, the shared settings with the
        /// per-machine panels on the right, and the finish and cancel buttons at the bottom. It
        /// also wires the change, selection, click, editor and Load events.
        /// </summary>
        private void InitializeComponent()
        {
            components = new System.ComponentModel.Container();
            var dataGridViewMouseOverCellStyle1 = new Ralvero.Common.UI.DataGridViewMouseOverCellStyle();
            var dataGridViewSortOption1 = new Ralvero.Common.UI.DataGridViewSortOption();
            var resources = new System.ComponentModel.ComponentResourceManager(typeof(ConfigEditCtrl));
            panel1 = new System.Windows.Forms.Panel();
            dgvMcList = new Ralvero.VALVARIO.KMLib.Controls.KmDataGridView();
            clmMcName = new System.Windows.Forms.DataGridViewTextBoxColumn();
            caption2 = new Ralvero.Common.UI.Caption();
            lblTransferRobot = new System.Windows.Forms.Label();
            caption1 = new Ralvero.Common.UI.Caption();
            panel2 = new System.Windows.Forms.Panel();
            pnlMcConfigWarning = new System.Windows.Forms.Panel();
            label1 = new System.Windows.Forms.Label();
            pnlMcConfig = new System.Windows.Forms.Panel();
            pnlStopConfig = new System.Windows.Forms.Panel();
            linerPanel11 = new Ralvero.Common.UI.LinerPanel();
            numStopStyleNo = new Ralvero.Common.UI.NumericBox();
            label18 = new System.Windows.Forms.Label();
            linerPanel10 = new Ralvero.Common.UI.LinerPanel();
            label15 = new System.Windows.Forms.Label();
            numStopStationNo = new Ralvero.Common.UI.NumericBox();
            label16 = new System.Windows.Forms.Label();
            caption5 = new Ralvero.Common.UI.Caption();
            linerPanel9 = new Ralvero.Common.UI.LinerPanel();
            label13 = new System.Windows.Forms.Label();
            bolStopLinkEnabled = new Ralvero.Common.UI.BoolBox();
            label14 = new System.Windows.Forms.Label();
            linerPanel8 = new Ralvero.Common.UI.LinerPanel();
            label11 = new System.Windows.Forms.Label();
            numWaitStationNo = new Ralvero.Common.UI.NumericBox();
            label12 = new System.Windows.Forms.Label();
            caption4 = new Ralvero.Common.UI.Caption();
            pnlConfig = new System.Windows.Forms.Panel();
            linerPanel6 = new Ralvero.Common.UI.LinerPanel();
            label7 = new System.Windows.Forms.Label();
            numOutStopForecastTime = new Ralvero.Common.UI.NumericBox();
            label8 = new System.Windows.Forms.Label();
            linerPanel5 = new Ralvero.Common.UI.LinerPanel();
            label5 = new System.Windows.Forms.Label();
            numStandbyTimeout = new Ralvero.Common.UI.NumericBox();
            label6 = new System.Windows.Forms.Label();
            linerPanel4 = new Ralvero.Common.UI.LinerPanel();
            label4 = new System.Windows.Forms.Label();
            numPreMoveTime = new Ralvero.Common.UI.NumericBox();
            label3 = new System.Windows.Forms.Label();
            linerPanel3 = new Ralvero.Common.UI.LinerPanel();
            btnEditAddress = new System.Windows.Forms.Button();
            lblErrAddress = new System.Windows.Forms.Label();
            label2 = new System.Windows.Forms.Label();
            linerPanel7 = new Ralvero.Common.UI.LinerPanel();
            label10 = new System.Windows.Forms.Label();
            bolEnabled = new Ralvero.Common.UI.BoolBox();
            label9 = new System.Windows.Forms.Label();
            linerPanel12 = new Ralvero.Common.UI.LinerPanel();
            txtInfoName = new System.Windows.Forms.TextBox();
            label17 = new System.Windows.Forms.Label();
            caption3 = new Ralvero.Common.UI.Caption();
            panelEx1 = new Ralvero.Common.UI.PanelEx();
            panel3 = new System.Windows.Forms.Panel();
            linerPanel2 = new Ralvero.Common.UI.LinerPanel();
            linerPanel1 = new Ralvero.Common.UI.LinerPanel();
            btnCancel = new Ralvero.VALVARIO.KMLib.Controls.KmButton();
            btnEnd = new Ralvero.VALVARIO.KMLib.Controls.KmButton();
            editor = new Ralvero.Common.UI.Editor(components);
            panelEx2 = new Ralvero.Common.UI.PanelEx();
            toolTip = new System.Windows.Forms.ToolTip(components);
            pnlMain.SuspendLayout();
            panel1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)dgvMcList).BeginInit();
            panel2.SuspendLayout();
            pnlMcConfigWarning.SuspendLayout();
            pnlMcConfig.SuspendLayout();
            pnlStopConfig.SuspendLayout();
            linerPanel11.SuspendLayout();
            linerPanel10.SuspendLayout();
            linerPanel9.SuspendLayout();
            linerPanel8.SuspendLayout();
            pnlConfig.SuspendLayout();
            linerPanel6.SuspendLayout();
            linerPanel5.SuspendLayout();
            linerPanel4.SuspendLayout();
            linerPanel3.SuspendLayout();
            linerPanel7.SuspendLayout();
            linerPanel12.SuspendLayout();
            panel3.SuspendLayout();
            linerPanel2.SuspendLayout();
            linerPanel1.SuspendLayout();
            SuspendLayout();
            // 
            // pnlMain
            // 
            pnlMain.Controls.Add(panel2);
            pnlMain.Controls.Add(panelEx1);
            pnlMain.Controls.Add(panel1);
            pnlMain.Controls.Add(panelEx2);
            pnlMain.Controls.Add(panel3);
            pnlMain.Size = new System.Drawing.Size(766, 647);
            pnlMain.TabIndex = 1;
            // 
            // panel1
            // 
            panel1.Controls.Add(dgvMcList);
            panel1.Controls.Add(caption2);
            panel1.Controls.Add(lblTransferRobot);
            panel1.Controls.Add(caption1);
            panel1.Dock = System.Windows.Forms.DockStyle.Left;
            panel1.Location = new System.Drawing.Point(0, 0);
            panel1.Name = "panel1";
            panel1.Size = new System.Drawing.Size(213, 567);
            panel1.TabIndex = 0;
            // 
            // dgvMcList
            // 
            dgvMcList.AllowUserToAddRows = false;
            dgvMcList.AllowUserToDeleteRows = false;
            dgvMcList.AllowUserToResizeColumns = false;
            dgvMcList.AllowUserToResizeRows = false;
            dgvMcList.BorderColor = System.Drawing.SystemColors.ControlDarkDark;
            dgvMcList.BorderStyle = System.Windows.Forms.BorderStyle.None;
            dgvMcList.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableWithoutHeaderText;
            dgvMcList.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize;
            dgvMcList.ColumnHeadersVisible = false;
            dgvMcList.Columns.AddRange(new System.Windows.Forms.DataGridViewColumn[] { clmMcName });
            dgvMcList.Dock = System.Windows.Forms.DockStyle.Fill;
            dgvMcList.DoubleBuffered = true;
            dgvMcList.HideSelection = false;
            dgvMcList.Location = new System.Drawing.Point(0, 94);
            dataGridViewMouseOverCellStyle1.BackColor = System.Drawing.Color.Empty;
            dataGridViewMouseOverCellStyle1.ColumnFrozenIgnore = false;
            dataGridViewMouseOverCellStyle1.ForeColor = System.Drawing.Color.Empty;
            dataGridViewMouseOverCellStyle1.RowFrozenIgnore = false;
            dataGridViewMouseOverCellStyle1.SelectionBackColor = System.Drawing.Color.Empty;
            dataGridViewMouseOverCellStyle1.SelectionForeColor = System.Drawing.Color.Empty;
            dataGridViewMouseOverCellStyle1.Target = Ralvero.Common.UI.DataGridViewMouseOverCellStyleTarget.None;
            dgvMcList.MouseOverCellStyle = dataGridViewMouseOverCellStyle1;
            dgvMcList.MultiSelect = false;
            dgvMcList.Name = "dgvMcList";
            dgvMcList.ReadOnlyCellSkip = false;
            dgvMcList.RowHeadersVisible = false;
            dgvMcList.RowTemplate.Height = 25;
            dgvMcList.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect;
            dgvMcList.Size = new System.Drawing.Size(213, 473);
            dataGridViewSortOption1.ValueEmptyIsLast = false;
            dgvMcList.SortOption = dataGridViewSortOption1;
            dgvMcList.TabIndex = 3;
            dgvMcList.UseEditMenu = false;
            dgvMcList.VisualStyle = Ralvero.VALVARIO.KMLib.Controls.DataGridViewVisualStyle.List;
            dgvMcList.SelectionChanged += new System.EventHandler(dgvMcList_SelectionChanged);
            // 
            // clmMcName
            // 
            clmMcName.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill;
            clmMcName.HeaderText = "Column1";
            clmMcName.Name = "clmMcName";
            clmMcName.ReadOnly = true;
            clmMcName.Resizable = System.Windows.Forms.DataGridViewTriState.False;
            clmMcName.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable;
            // 
            // caption2
            // 
            caption2.CaptionBackColor = System.Drawing.Color.Empty;
            caption2.Dock = System.Windows.Forms.DockStyle.Top;
            caption2.Location = new System.Drawing.Point(0, 64);
            caption2.Name = "caption2";
            caption2.Size = new System.Drawing.Size(213, 30);
            caption2.Style = Ralvero.Common.UI.CaptionStyle.Small;
            caption2.TabIndex = 2;
            caption2.TabStop = false;
            caption2.Text = "||対象設備リスト||";
            // 
            // lblTransferRobot
            // 
            lblTransferRobot.Dock = System.Windows.Forms.DockStyle.Top;
            lblTransferRobot.Location = new System.Drawing.Point(0, 30);
            lblTransferRobot.Name = "lblTransferRobot";
            lblTransferRobot.Size = new System.Drawing.Size(213, 34);
            lblTransferRobot.TabIndex = 1;
            lblTransferRobot.Text = "***";
            lblTransferRobot.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // caption1
            // 
            caption1.CaptionBackColor = System.Drawing.Color.Empty;
            caption1.Dock = System.Windows.Forms.DockStyle.Top;
            caption1.Location = new System.Drawing.Point(0, 0);
            caption1.Name = "caption1";
            caption1.Size = new System.Drawing.Size(213, 30);
            caption1.Style = Ralvero.Common.UI.CaptionStyle.Small;
            caption1.TabIndex = 0;
            caption1.TabStop = false;
            caption1.Text = "||搬送ロボット||";
            // 
            // panel2
            // 
            panel2.AutoScroll = true;
            panel2.Controls.Add(pnlMcConfigWarning);
            panel2.Controls.Add(pnlMcConfig);
            panel2.Controls.Add(caption4);
            panel2.Controls.Add(pnlConfig);
            panel2.Controls.Add(caption3);
            panel2.Dock = System.Windows.Forms.DockStyle.Fill;
            panel2.Location = new System.Drawing.Point(218, 0);
            panel2.Name = "panel2";
            panel2.Size = new System.Drawing.Size(548, 567);
            panel2.TabIndex = 1;
            // 
            // pnlMcConfigWarning
            // 
            pnlMcConfigWarning.AutoSize = true;
            pnlMcConfigWarning.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink;
            pnlMcConfigWarning.Controls.Add(label1);
            pnlMcConfigWarning.Dock = System.Windows.Forms.DockStyle.Top;
            pnlMcConfigWarning.Location = new System.Drawing.Point(0, 520);
            pnlMcConfigWarning.Name = "pnlMcConfigWarning";
            pnlMcConfigWarning.Padding = new System.Windows.Forms.Padding(3, 0, 3, 0);
            pnlMcConfigWarning.Size = new System.Drawing.Size(548, 16);
            pnlMcConfigWarning.TabIndex = 4;
            // 
            // label1
            // 
            label1.AutoSize = true;
            label1.Dock = System.Windows.Forms.DockStyle.Top;
            label1.Location = new System.Drawing.Point(3, 0);
            label1.Name = "label1";
            label1.Size = new System.Drawing.Size(282, 16);
            label1.TabIndex = 2;
            label1.Text = "||*設備を選択すると設定が表示されます。||";
            // 
            // pnlMcConfig
            // 
            pnlMcConfig.AutoSize = true;
            pnlMcConfig.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink;
            pnlMcConfig.Controls.Add(pnlStopConfig);
            pnlMcConfig.Controls.Add(linerPanel9);
            pnlMcConfig.Controls.Add(linerPanel8);
            pnlMcConfig.Dock = System.Windows.Forms.DockStyle.Top;
            pnlMcConfig.Location = new System.Drawing.Point(0, 320);
            pnlMcConfig.Name = "pnlMcConfig";
            pnlMcConfig.Size = new System.Drawing.Size(548, 200);
            pnlMcConfig.TabIndex = 3;
            // 
            // pnlStopConfig
            // 
            pnlStopConfig.AutoSize = true;
            pnlStopConfig.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink;
            pnlStopConfig.Controls.Add(linerPanel11);
            pnlStopConfig.Controls.Add(linerPanel10);
            pnlStopConfig.Controls.Add(caption5);
            pnlStopConfig.Dock = System.Windows.Forms.DockStyle.Top;
            pnlStopConfig.Location = new System.Drawing.Point(0, 80);
            pnlStopConfig.Name = "pnlStopConfig";
            pnlStopConfig.Size = new System.Drawing.Size(548, 120);
            pnlStopConfig.TabIndex = 4;
            // 
            // linerPanel11
            // 
            linerPanel11.Controls.Add(numStopStyleNo);
            linerPanel11.Controls.Add(label18);
            linerPanel11.Dock = System.Windows.Forms.DockStyle.Top;
            linerPanel11.Header.FontSize = 0F;
            linerPanel11.Header.ForeColor = System.Drawing.SystemColors.ControlText;
            linerPanel11.Header.Padding = new System.Windows.Forms.Padding(0, 0, 4, 0);
            linerPanel11.Header.Text = "";
            linerPanel11.Header.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            linerPanel11.Header.Visible = false;
            linerPanel11.Header.Width = 150;
            linerPanel11.Location = new System.Drawing.Point(0, 80);
            linerPanel11.Name = "linerPanel11";
            linerPanel11.Size = new System.Drawing.Size(548, 40);
            linerPanel11.TabIndex = 4;
            linerPanel11.UnderlineColor = System.Drawing.SystemColors.ControlDark;
            linerPanel11.UnderlineVisible = false;
            // 
            // numStopStyleNo
            // 
            numStopStyleNo.CanInputText = true;
            linerPanel11.SetHorizontalDock(numStopStyleNo, Ralvero.Common.UI.LinerPanelHorizontalDock.None);
            numStopStyleNo.Increment = 0m;
            numStopStyleNo.Location = new System.Drawing.Point(190, 9);
            numStopStyleNo.Name = "numStopStyleNo";
            numStopStyleNo.Size = new System.Drawing.Size(170, 23);
            numStopStyleNo.TabIndex = 3;
            numStopStyleNo.Text = "0";
            numStopStyleNo.Value = 0m;
            linerPanel11.SetVerticalDock(numStopStyleNo, Ralvero.Common.UI.LinerPanelVerticalDock.Center);
            numStopStyleNo.Validated += new System.EventHandler(ctrl_Change);
            // 
            // label18
            // 
            label18.Font = new System.Drawing.Font("MS UI Gothic", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, 128);
            linerPanel11.SetHorizontalDock(label18, Ralvero.Common.UI.LinerPanelHorizontalDock.None);
            label18.Location = new System.Drawing.Point(0, 0);
            label18.Name = "label18";
            label18.Size = new System.Drawing.Size(190, 40);
            label18.TabIndex = 0;
            label18.Text = "||実行StyleNo||";
            label18.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            linerPanel11.SetVerticalDock(label18, Ralvero.Common.UI.LinerPanelVerticalDock.Fill);
            // 
            // linerPanel10
            // 
            linerPanel10.Controls.Add(label15);
            linerPanel10.Controls.Add(numStopStationNo);
            linerPanel10.Controls.Add(label16);
            linerPanel10.Dock = System.Windows.Forms.DockStyle.Top;
            linerPanel10.Header.FontSize = 0F;
            linerPanel10.Header.ForeColor = System.Drawing.SystemColors.ControlText;
            linerPanel10.Header.Padding = new System.Windows.Forms.Padding(0, 0, 4, 0);
            linerPanel10.Header.Text = "";
            linerPanel10.Header.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            linerPanel10.Header.Visible = false;
            linerPanel10.Header.Width = 150;
            linerPanel10.Location = new System.Drawing.Point(0, 40);
            linerPanel10.Name = "linerPanel10";
            linerPanel10.Size = new System.Drawing.Size(548, 40);
            linerPanel10.TabIndex = 3;
            linerPanel10.UnderlineColor = System.Drawing.SystemColors.ControlDark;
            linerPanel10.UnderlineVisible = false;
            // 
            // label15
            // 
            label15.Font = new System.Drawing.Font("MS UI Gothic", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, 128);
            linerPanel10.SetHorizontalDock(label15, Ralvero.Common.UI.LinerPanelHorizontalDock.Fill);
            label15.Location = new System.Drawing.Point(360, 0);
            label15.Name = "label15";
            label15.Size = new System.Drawing.Size(188, 40);
            label15.TabIndex = 2;
            label15.Text = "||*このステーションに移動しロボットアームを動作させます||";
            label15.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            linerPanel10.SetVerticalDock(label15, Ralvero.Common.UI.LinerPanelVerticalDock.Fill);
            // 
            // numStopStationNo
            // 
            numStopStationNo.CanInputText = true;
            linerPanel10.SetHorizontalDock(numStopStationNo, Ralvero.Common.UI.LinerPanelHorizontalDock.None);
            numStopStationNo.Increment = 0m;
            numStopStationNo.Location = new System.Drawing.Point(190, 9);
            numStopStationNo.Name = "numStopStationNo";
            numStopStationNo.Size = new System.Drawing.Size(170, 23);
            numStopStationNo.TabIndex = 3;
            numStopStationNo.Text = "0";
            numStopStationNo.Value = 0m;
            linerPanel10.SetVerticalDock(numStopStationNo, Ralvero.Common.UI.LinerPanelVerticalDock.Center);
            numStopStationNo.Validated += new System.EventHandler(ctrl_Change);
            // 
            // label16
            // 
            label16.Font = new System.Drawing.Font("MS UI Gothic", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, 128);
            linerPanel10.SetHorizontalDock(label16, Ralvero.Common.UI.LinerPanelHorizontalDock.None);
            label16.Location = new System.Drawing.Point(0, 0);
            label16.Name = "label16";
            label16.Size = new System.Drawing.Size(190, 40);
            label16.TabIndex = 0;
            label16.Text = "||動作ステーションNo||";
            label16.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            linerPanel10.SetVerticalDock(label16, Ralvero.Common.UI.LinerPanelVerticalDock.Fill);
            // 
            // caption5
            // 
            caption5.CaptionBackColor = System.Drawing.Color.Empty;
            caption5.Dock = System.Windows.Forms.DockStyle.Top;
            caption5.Location = new System.Drawing.Point(0, 0);
            caption5.Name = "caption5";
            caption5.Size = new System.Drawing.Size(548, 40);
            caption5.Style = Ralvero.Common.UI.CaptionStyle.Normal;
            caption5.TabIndex = 2;
            caption5.TabStop = false;
            caption5.Text = "||設備別工程間停止設定||";
            // 
            // linerPanel9
            // 
            linerPanel9.Controls.Add(label13);
            linerPanel9.Controls.Add(bolStopLinkEnabled);
            linerPanel9.Controls.Add(label14);
            linerPanel9.Dock = System.Windows.Forms.DockStyle.Top;
            linerPanel9.Header.FontSize = 0F;
            linerPanel9.Header.ForeColor = System.Drawing.SystemColors.ControlText;
            linerPanel9.Header.Padding = new System.Windows.Forms.Padding(0, 0, 4, 0);
            linerPanel9.Header.Text = "";
            linerPanel9.Header.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            linerPanel9.Header.Visible = false;
            linerPanel9.Header.Width = 150;
            linerPanel9.Location = new System.Drawing.Point(0, 40);
            linerPanel9.Name = "linerPanel9";
            linerPanel9.Size = new System.Drawing.Size(548, 40);
            linerPanel9.TabIndex = 3;
            linerPanel9.UnderlineColor = System.Drawing.SystemColors.ControlDark;
            linerPanel9.UnderlineVisible = false;
            // 
            // label13
            // 
            label13.Font = new System.Drawing.Font("MS UI Gothic", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, 128);
            linerPanel9.SetHorizontalDock(label13, Ralvero.Common.UI.LinerPanelHorizontalDock.Fill);
            label13.Location = new System.Drawing.Point(360, 0);
            label13.Name = "label13";
            label13.Size = new System.Drawing.Size(188, 40);
            label13.TabIndex = 4;
            label13.Text = "||*有効の場合 工程間停止時に動作を行います||";
            label13.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            linerPanel9.SetVerticalDock(label13, Ralvero.Common.UI.LinerPanelVerticalDock.Fill);
            // 
            // bolStopLinkEnabled
            // 
            bolStopLinkEnabled.FalseText = "||無効||";
            bolStopLinkEnabled.Font = new System.Drawing.Font("MS UI Gothic", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, 128);
            linerPanel9.SetHorizontalDock(bolStopLinkEnabled, Ralvero.Common.UI.LinerPanelHorizontalDock.None);
            bolStopLinkEnabled.IsVertical = false;
            bolStopLinkEnabled.Location = new System.Drawing.Point(190, 0);
            bolStopLinkEnabled.Name = "bolStopLinkEnabled";
            bolStopLinkEnabled.ReversArrange = false;
            bolStopLinkEnabled.Size = new System.Drawing.Size(170, 40);
            bolStopLinkEnabled.Style = Ralvero.Common.UI.BoolBoxStyle.Normal;
            bolStopLinkEnabled.TabIndex = 2;
            bolStopLinkEnabled.TrueText = "||有効||";
            bolStopLinkEnabled.Value = true;
            linerPanel9.SetVerticalDock(bolStopLinkEnabled, Ralvero.Common.UI.LinerPanelVerticalDock.Fill);
            bolStopLinkEnabled.ValueChanged += new System.EventHandler(ctrl_Change);
            // 
            // label14
            // 
            label14.Font = new System.Drawing.Font("MS UI Gothic", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, 128);
            linerPanel9.SetHorizontalDock(label14, Ralvero.Common.UI.LinerPanelHorizontalDock.None);
            label14.Location = new System.Drawing.Point(0, 0);
            label14.Name = "label14";
            label14.Size = new System.Drawing.Size(190, 40);
            label14.TabIndex = 0;
            label14.Text = "||工程間停止時連携||";
            label14.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            linerPanel9.SetVerticalDock(label14, Ralvero.Common.UI.LinerPanelVerticalDock.Fill);
            // 
            // linerPanel8
            // 
            linerPanel8.Controls.Add(label11);
            linerPanel8.Controls.Add(numWaitStationNo);
            linerPanel8.Controls.Add(label12);
            linerPanel8.Dock = System.Windows.Forms.DockStyle.Top;
            linerPanel8.Header.FontSize = 0F;
            linerPanel8.Header.ForeColor = System.Drawing.SystemColors.ControlText;
            linerPanel8.Header.Padding = new System.Windows.Forms.Padding(0, 0, 4, 0);
            linerPanel8.Header.Text = "";
            linerPanel8.Header.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            linerPanel8.Header.Visible = false;
            linerPanel8.Header.Width = 150;
            linerPanel8.Location = new System.Drawing.Point(0, 0);
            linerPanel8.Name = "linerPanel8";
            linerPanel8.Size = new System.Drawing.Size(548, 40);
            linerPanel8.TabIndex = 2;
            linerPanel8.UnderlineColor = System.Drawing.SystemColors.ControlDark;
            linerPanel8.UnderlineVisible = false;
            // 
            // label11
            // 
            label11.Font = new System.Drawing.Font("MS UI Gothic", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, 128);
            linerPanel8.SetHorizontalDock(label11, Ralvero.Common.UI.LinerPanelHorizontalDock.Fill);
            label11.Location = new System.Drawing.Point(360, 0);
            label11.Name = "label11";
            label11.Size = new System.Drawing.Size(188, 40);
            label11.TabIndex = 2;
            label11.Text = "||*作業ステーション移動前に待機するステーション||";
            label11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            linerPanel8.SetVerticalDock(label11, Ralvero.Common.UI.LinerPanelVerticalDock.Fill);
            // 
            // numWaitStationNo
            // 
            numWaitStationNo.CanInputText = true;
            linerPanel8.SetHorizontalDock(numWaitStationNo, Ralvero.Common.UI.LinerPanelHorizontalDock.None);
            numWaitStationNo.Increment = 0m;
            numWaitStationNo.Location = new System.Drawing.Point(190, 9);
            numWaitStationNo.Name = "numWaitStationNo";
            numWaitStationNo.Size = new System.Drawing.Size(170, 23);
            numWaitStationNo.TabIndex = 3;
            numWaitStationNo.Text = "0";
            numWaitStationNo.Value = 0m;
            linerPanel8.SetVerticalDock(numWaitStationNo, Ralvero.Common.UI.LinerPanelVerticalDock.Center);
            numWaitStationNo.Validated += new System.EventHandler(ctrl_Change);
            // 
            // label12
            // 
            label12.Font = new System.Drawing.Font("MS UI Gothic", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, 128);
            linerPanel8.SetHorizontalDock(label12, Ralvero.Common.UI.LinerPanelHorizontalDock.None);
            label12.Location = new System.Drawing.Point(0, 0);
            label12.Name = "label12";
            label12.Size = new System.Drawing.Size(190, 40);
            label12.TabIndex = 0;
            label12.Text = "||待機ステーションNo||";
            label12.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            linerPanel8.SetVerticalDock(label12, Ralvero.Common.UI.LinerPanelVerticalDock.Fill);
            // 
            // caption4
            // 
            caption4.CaptionBackColor = System.Drawing.Color.Empty;
            caption4.Dock = System.Windows.Forms.DockStyle.Top;
            caption4.Location = new System.Drawing.Point(0, 280);
            caption4.Name = "caption4";
            caption4.Size = new System.Drawing.Size(548, 40);
            caption4.Style = Ralvero.Common.UI.CaptionStyle.Normal;
            caption4.TabIndex = 1;
            caption4.TabStop = false;
            caption4.Text = "||設備別設定||";
            // 
            // pnlConfig
            // 
            pnlConfig.AutoSize = true;
            pnlConfig.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink;
            pnlConfig.Controls.Add(linerPanel6);
            pnlConfig.Controls.Add(linerPanel5);
            pnlConfig.Controls.Add(linerPanel4);
            pnlConfig.Controls.Add(linerPanel3);
            pnlConfig.Controls.Add(linerPanel7);
            pnlConfig.Controls.Add(linerPanel12);
            pnlConfig.Dock = System.Windows.Forms.DockStyle.Top;
            pnlConfig.Location = new System.Drawing.Point(0, 40);
            pnlConfig.Name = "pnlConfig";
            pnlConfig.Size = new System.Drawing.Size(548, 240);
            pnlConfig.TabIndex = 5;
            // 
            // linerPanel6
            // 
            linerPanel6.Controls.Add(label7);
            linerPanel6.Controls.Add(numOutStopForecastTime);
            linerPanel6.Controls.Add(label8);
            linerPanel6.Dock = System.Windows.Forms.DockStyle.Top;
            linerPanel6.Header.FontSize = 0F;
            linerPanel6.Header.ForeColor = System.Drawing.SystemColors.ControlText;
            linerPanel6.Header.Padding = new System.Windows.Forms.Padding(0, 0, 4, 0);
            linerPanel6.Header.Text = "";
            linerPanel6.Header.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            linerPanel6.Header.Visible = false;
            linerPanel6.Header.Width = 150;
            linerPanel6.Location = new System.Drawing.Point(0, 200);
            linerPanel6.Name = "linerPanel6";
            linerPanel6.Size = new System.Drawing.Size(548, 40);
            linerPanel6.TabIndex = 3;
            linerPanel6.UnderlineColor = System.Drawing.SystemColors.ControlDark;
            linerPanel6.UnderlineVisible = false;
            // 
            // label7
            // 
            label7.Font = new System.Drawing.Font("MS UI Gothic", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, 128);
            linerPanel6.SetHorizontalDock(label7, Ralvero.Common.UI.LinerPanelHorizontalDock.Fill);
            label7.Location = new System.Drawing.Point(360, 0);
            label7.Name = "label7";
            label7.Size = new System.Drawing.Size(188, 40);
            label7.TabIndex = 2;
            label7.Text = "||*停止予測時間よりこの時間経過した場合に次の設備へ待機します||";
            label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            linerPanel6.SetVerticalDock(label7, Ralvero.Common.UI.LinerPanelVerticalDock.Fill);
            // 
            // numOutStopForecastTime
            // 
            numOutStopForecastTime.CanInputText = true;
            linerPanel6.SetHorizontalDock(numOutStopForecastTime, Ralvero.Common.UI.LinerPanelHorizontalDock.None);
            numOutStopForecastTime.Increment = 0m;
            numOutStopForecastTime.Location = new System.Drawing.Point(190, 9);
            numOutStopForecastTime.Name = "numOutStopForecastTime";
            numOutStopForecastTime.Size = new System.Drawing.Size(170, 23);
            numOutStopForecastTime.TabIndex = 4;
            numOutStopForecastTime.Text = "0";
            numOutStopForecastTime.Value = 0m;
            linerPanel6.SetVerticalDock(numOutStopForecastTime, Ralvero.Common.UI.LinerPanelVerticalDock.Center);
            numOutStopForecastTime.Validated += new System.EventHandler(ctrl_Change);
            // 
            // label8
            // 
            label8.Font = new System.Drawing.Font("MS UI Gothic", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, 128);
            linerPanel6.SetHorizontalDock(label8, Ralvero.Common.UI.LinerPanelHorizontalDock.None);
            label8.Location = new System.Drawing.Point(0, 0);
            label8.Name = "label8";
            label8.Size = new System.Drawing.Size(190, 40);
            label8.TabIndex = 0;
            label8.Text = "||停止予測外れ時間[分]||";
            label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            linerPanel6.SetVerticalDock(label8, Ralvero.Common.UI.LinerPanelVerticalDock.Fill);
            // 
            // linerPanel5
            // 
            linerPanel5.Controls.Add(label5);
            linerPanel5.Controls.Add(numStandbyTimeout);
            linerPanel5.Controls.Add(label6);
            linerPanel5.Dock = System.Windows.Forms.DockStyle.Top;
            linerPanel5.Header.FontSize = 0F;
            linerPanel5.Header.ForeColor = System.Drawing.SystemColors.ControlText;
            linerPanel5.Header.Padding = new System.Windows.Forms.Padding(0, 0, 4, 0);
            linerPanel5.Header.Text = "";
            linerPanel5.Header.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            linerPanel5.Header.Visible = false;
            linerPanel5.Header.Width = 150;
            linerPanel5.Location = new System.Drawing.Point(0, 160);
            linerPanel5.Name = "linerPanel5";
            linerPanel5.Size = new System.Drawing.Size(548, 40);
            linerPanel5.TabIndex = 2;
            linerPanel5.UnderlineColor = System.Drawing.SystemColors.ControlDark;
            linerPanel5.UnderlineVisible = false;
            // 
            // label5
            // 
            label5.Font = new System.Drawing.Font("MS UI Gothic", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, 128);
            linerPanel5.SetHorizontalDock(label5, Ralvero.Common.UI.LinerPanelHorizontalDock.Fill);
            label5.Location = new System.Drawing.Point(360, 0);
            label5.Name = "label5";
            label5.Size = new System.Drawing.Size(188, 40);
            label5.TabIndex = 2;
            label5.Text = "||*待機中に他の設備が停止した場合移動開始を行う時間||";
            label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            linerPanel5.SetVerticalDock(label5, Ralvero.Common.UI.LinerPanelVerticalDock.Fill);
            // 
            // numStandbyTimeout
            // 
            numStandbyTimeout.CanInputText = true;
            linerPanel5.SetHorizontalDock(numStandbyTimeout, Ralvero.Common.UI.LinerPanelHorizontalDock.None);
            numStandbyTimeout.Increment = 0m;
            numStandbyTimeout.Location = new System.Drawing.Point(190, 9);
            numStandbyTimeout.Name = "numStandbyTimeout";
            numStandbyTimeout.Size = new System.Drawing.Size(170, 23);
            numStandbyTimeout.TabIndex = 4;
            numStandbyTimeout.Text = "0";
            numStandbyTimeout.Value = 0m;
            linerPanel5.SetVerticalDock(numStandbyTimeout, Ralvero.Common.UI.LinerPanelVerticalDock.Center);
            numStandbyTimeout.Validated += new System.EventHandler(ctrl_Change);
            // 
            // label6
            // 
            label6.Font = new System.Drawing.Font("MS UI Gothic", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, 128);
            linerPanel5.SetHorizontalDock(label6, Ralvero.Common.UI.LinerPanelHorizontalDock.None);
            label6.Location = new System.Drawing.Point(0, 0);
            label6.Name = "label6";
            label6.Size = new System.Drawing.Size(190, 40);
            label6.TabIndex = 0;
            label6.Text = "||待機中別設備移動時間[分]||";
            label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            linerPanel5.SetVerticalDock(label6, Ralvero.Common.UI.LinerPanelVerticalDock.Fill);
            // 
            // linerPanel4
            // 
            linerPanel4.Controls.Add(label4);
            linerPanel4.Controls.Add(numPreMoveTime);
            linerPanel4.Controls.Add(label3);
            linerPanel4.Dock = System.Windows.Forms.DockStyle.Top;
            linerPanel4.Header.FontSize = 0F;
            linerPanel4.Header.ForeColor = System.Drawing.SystemColors.ControlText;
            linerPanel4.Header.Padding = new System.Windows.Forms.Padding(0, 0, 4, 0);
            linerPanel4.Header.Text = "";
            linerPanel4.Header.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            linerPanel4.Header.Visible = false;
            linerPanel4.Header.Width = 150;
            linerPanel4.Location = new System.Drawing.Point(0, 120);
            linerPanel4.Name = "linerPanel4";
            linerPanel4.Size = new System.Drawing.Size(548, 40);
            linerPanel4.TabIndex = 1;
            linerPanel4.UnderlineColor = System.Drawing.SystemColors.ControlDark;
            linerPanel4.UnderlineVisible = false;
            // 
            // label4
            // 
            label4.Font = new System.Drawing.Font("MS UI Gothic", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, 128);
            linerPanel4.SetHorizontalDock(label4, Ralvero.Common.UI.LinerPanelHorizontalDock.Fill);
            label4.Location = new System.Drawing.Point(360, 0);
            label4.Name = "label4";
            label4.Size = new System.Drawing.Size(188, 40);
            label4.TabIndex = 2;
            label4.Text = "||*停止予測がこの時間以下になった場合ロボットが移動します||";
            label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            linerPanel4.SetVerticalDock(label4, Ralvero.Common.UI.LinerPanelVerticalDock.Fill);
            // 
            // numPreMoveTime
            // 
            numPreMoveTime.CanInputText = true;
            linerPanel4.SetHorizontalDock(numPreMoveTime, Ralvero.Common.UI.LinerPanelHorizontalDock.None);
            numPreMoveTime.Increment = 0m;
            numPreMoveTime.Location = new System.Drawing.Point(190, 9);
            numPreMoveTime.Name = "numPreMoveTime";
            numPreMoveTime.Size = new System.Drawing.Size(170, 23);
            numPreMoveTime.TabIndex = 3;
            numPreMoveTime.Text = "0";
            numPreMoveTime.Value = 0m;
            linerPanel4.SetVerticalDock(numPreMoveTime, Ralvero.Common.UI.LinerPanelVerticalDock.Center);
            numPreMoveTime.Validated += new System.EventHandler(ctrl_Change);
            // 
            // label3
            // 
            label3.Font = new System.Drawing.Font("MS UI Gothic", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, 128);
            linerPanel4.SetHorizontalDock(label3, Ralvero.Common.UI.LinerPanelHorizontalDock.None);
            label3.Location = new System.Drawing.Point(0, 0);
            label3.Name = "label3";
            label3.Size = new System.Drawing.Size(190, 40);
            label3.TabIndex = 0;
            label3.Text = "||停止事前移動開始時間[分]||";
            label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            linerPanel4.SetVerticalDock(label3, Ralvero.Common.UI.LinerPanelVerticalDock.Fill);
            // 
            // linerPanel3
            // 
            linerPanel3.Controls.Add(btnEditAddress);
            linerPanel3.Controls.Add(lblErrAddress);
            linerPanel3.Controls.Add(label2);
            linerPanel3.Dock = System.Windows.Forms.DockStyle.Top;
            linerPanel3.Header.FontSize = 0F;
            linerPanel3.Header.ForeColor = System.Drawing.SystemColors.ControlText;
            linerPanel3.Header.Padding = new System.Windows.Forms.Padding(0, 0, 4, 0);
            linerPanel3.Header.Text = "";
            linerPanel3.Header.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            linerPanel3.Header.Visible = false;
            linerPanel3.Header.Width = 150;
            linerPanel3.Location = new System.Drawing.Point(0, 80);
            linerPanel3.Name = "linerPanel3";
            linerPanel3.Size = new System.Drawing.Size(548, 40);
            linerPanel3.TabIndex = 0;
            linerPanel3.UnderlineColor = System.Drawing.SystemColors.ControlDark;
            linerPanel3.UnderlineVisible = false;
            // 
            // btnEditAddress
            // 
            linerPanel3.SetHorizontalDock(btnEditAddress, Ralvero.Common.UI.LinerPanelHorizontalDock.None);
            btnEditAddress.Image = Properties.Resources.edit;
            btnEditAddress.Location = new System.Drawing.Point(507, 5);
            btnEditAddress.Name = "btnEditAddress";
            btnEditAddress.Size = new System.Drawing.Size(35, 31);
            btnEditAddress.TabIndex = 2;
            btnEditAddress.UseVisualStyleBackColor = true;
            linerPanel3.SetVerticalDock(btnEditAddress, Ralvero.Common.UI.LinerPanelVerticalDock.Center);
            btnEditAddress.Click += new System.EventHandler(btnEditAddress_Click);
            // 
            // lblErrAddress
            // 
            lblErrAddress.AutoEllipsis = true;
            lblErrAddress.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            lblErrAddress.Font = new System.Drawing.Font("MS UI Gothic", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, 128);
            linerPanel3.SetHorizontalDock(lblErrAddress, Ralvero.Common.UI.LinerPanelHorizontalDock.None);
            lblErrAddress.Location = new System.Drawing.Point(190, 9);
            lblErrAddress.Name = "lblErrAddress";
            lblErrAddress.Size = new System.Drawing.Size(317, 23);
            lblErrAddress.TabIndex = 3;
            lblErrAddress.Text = "***";
            lblErrAddress.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            linerPanel3.SetVerticalDock(lblErrAddress, Ralvero.Common.UI.LinerPanelVerticalDock.Center);
            // 
            // label2
            // 
            label2.Font = new System.Drawing.Font("MS UI Gothic", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, 128);
            linerPanel3.SetHorizontalDock(label2, Ralvero.Common.UI.LinerPanelHorizontalDock.None);
            label2.Location = new System.Drawing.Point(0, 0);
            label2.Name = "label2";
            label2.Size = new System.Drawing.Size(190, 40);
            label2.TabIndex = 0;
            label2.Text = "||異常通知メールアドレス||";
            label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            linerPanel3.SetVerticalDock(label2, Ralvero.Common.UI.LinerPanelVerticalDock.Fill);
            // 
            // linerPanel7
            // 
            linerPanel7.Controls.Add(label10);
            linerPanel7.Controls.Add(bolEnabled);
            linerPanel7.Controls.Add(label9);
            linerPanel7.Dock = System.Windows.Forms.DockStyle.Top;
            linerPanel7.Header.FontSize = 0F;
            linerPanel7.Header.ForeColor = System.Drawing.SystemColors.ControlText;
            linerPanel7.Header.Padding = new System.Windows.Forms.Padding(0, 0, 4, 0);
            linerPanel7.Header.Text = "";
            linerPanel7.Header.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            linerPanel7.Header.Visible = false;
            linerPanel7.Header.Width = 150;
            linerPanel7.Location = new System.Drawing.Point(0, 40);
            linerPanel7.Name = "linerPanel7";
            linerPanel7.Size = new System.Drawing.Size(548, 40);
            linerPanel7.TabIndex = 4;
            linerPanel7.UnderlineColor = System.Drawing.SystemColors.ControlDark;
            linerPanel7.UnderlineVisible = false;
            // 
            // label10
            // 
            label10.Font = new System.Drawing.Font("MS UI Gothic", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, 128);
            linerPanel7.SetHorizontalDock(label10, Ralvero.Common.UI.LinerPanelHorizontalDock.None);
            label10.Location = new System.Drawing.Point(360, 0);
            label10.Name = "label10";
            label10.Size = new System.Drawing.Size(188, 40);
            label10.TabIndex = 3;
            label10.Text = "||無効の場合本設定での動作を行いません||";
            label10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            linerPanel7.SetVerticalDock(label10, Ralvero.Common.UI.LinerPanelVerticalDock.Fill);
            // 
            // bolEnabled
            // 
            bolEnabled.FalseText = "||無効||";
            bolEnabled.Font = new System.Drawing.Font("MS UI Gothic", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, 128);
            linerPanel7.SetHorizontalDock(bolEnabled, Ralvero.Common.UI.LinerPanelHorizontalDock.None);
            bolEnabled.IsVertical = false;
            bolEnabled.Location = new System.Drawing.Point(190, 0);
            bolEnabled.Name = "bolEnabled";
            bolEnabled.ReversArrange = false;
            bolEnabled.Size = new System.Drawing.Size(170, 40);
            bolEnabled.Style = Ralvero.Common.UI.BoolBoxStyle.Normal;
            bolEnabled.TabIndex = 1;
            bolEnabled.TrueText = "||有効||";
            bolEnabled.Value = true;
            linerPanel7.SetVerticalDock(bolEnabled, Ralvero.Common.UI.LinerPanelVerticalDock.Fill);
            bolEnabled.ValueChanged += new System.EventHandler(ctrl_Change);
            // 
            // label9
            // 
            label9.Font = new System.Drawing.Font("MS UI Gothic", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, 128);
            linerPanel7.SetHorizontalDock(label9, Ralvero.Common.UI.LinerPanelHorizontalDock.None);
            label9.Location = new System.Drawing.Point(0, 0);
            label9.Name = "label9";
            label9.Size = new System.Drawing.Size(190, 40);
            label9.TabIndex = 0;
            label9.Text = "||設定が有効か||";
            label9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            linerPanel7.SetVerticalDock(label9, Ralvero.Common.UI.LinerPanelVerticalDock.Fill);
            // 
            // linerPanel12
            // 
            linerPanel12.Controls.Add(txtInfoName);
            linerPanel12.Controls.Add(label17);
            linerPanel12.Dock = System.Windows.Forms.DockStyle.Top;
            linerPanel12.Header.FontSize = 0F;
            linerPanel12.Header.ForeColor = System.Drawing.SystemColors.ControlText;
            linerPanel12.Header.Padding = new System.Windows.Forms.Padding(0, 0, 4, 0);
            linerPanel12.Header.Text = "";
            linerPanel12.Header.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            linerPanel12.Header.Visible = false;
            linerPanel12.Header.Width = 150;
            linerPanel12.Location = new System.Drawing.Point(0, 0);
            linerPanel12.Name = "linerPanel12";
            linerPanel12.Size = new System.Drawing.Size(548, 40);
            linerPanel12.TabIndex = 5;
            linerPanel12.UnderlineColor = System.Drawing.SystemColors.ControlDark;
            linerPanel12.UnderlineVisible = false;
            // 
            // txtInfoName
            // 
            linerPanel12.SetHorizontalDock(txtInfoName, Ralvero.Common.UI.LinerPanelHorizontalDock.None);
            txtInfoName.Location = new System.Drawing.Point(190, 9);
            txtInfoName.Name = "txtInfoName";
            txtInfoName.Size = new System.Drawing.Size(342, 23);
            txtInfoName.TabIndex = 1;
            linerPanel12.SetVerticalDock(txtInfoName, Ralvero.Common.UI.LinerPanelVerticalDock.Center);
            txtInfoName.Validated += new System.EventHandler(ctrl_Change);
            // 
            // label17
            // 
            label17.Font = new System.Drawing.Font("MS UI Gothic", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, 128);
            linerPanel12.SetHorizontalDock(label17, Ralvero.Common.UI.LinerPanelHorizontalDock.None);
            label17.Location = new System.Drawing.Point(0, 0);
            label17.Name = "label17";
            label17.Size = new System.Drawing.Size(190, 40);
            label17.TabIndex = 0;
            label17.Text = "||設定名称||";
            label17.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            linerPanel12.SetVerticalDock(label17, Ralvero.Common.UI.LinerPanelVerticalDock.Fill);
            // 
            // caption3
            // 
            caption3.CaptionBackColor = System.Drawing.Color.Empty;
            caption3.Dock = System.Windows.Forms.DockStyle.Top;
            caption3.Location = new System.Drawing.Point(0, 0);
            caption3.Name = "caption3";
            caption3.Size = new System.Drawing.Size(548, 40);
            caption3.Style = Ralvero.Common.UI.CaptionStyle.Normal;
            caption3.TabIndex = 0;
            caption3.TabStop = false;
            caption3.Text = "||連携設定||";
            // 
            // panelEx1
            // 
            panelEx1.AutoScrollControlIntoView = true;
            panelEx1.BackColor = System.Drawing.Color.Transparent;
            panelEx1.BorderColor = System.Drawing.Color.Black;
            panelEx1.BorderStyle = System.Drawing.Drawing2D.DashStyle.Solid;
            panelEx1.BorderWidth = 0;
            panelEx1.Curvature = 0;
            panelEx1.Cutting = 0;
            panelEx1.Dock = System.Windows.Forms.DockStyle.Left;
            panelEx1.FillColor = System.Drawing.Color.Transparent;
            panelEx1.FillColor2 = System.Drawing.Color.Transparent;
            panelEx1.FillColor2Position = 0.5F;
            panelEx1.FillColor3 = System.Drawing.Color.Empty;
            panelEx1.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal;
            panelEx1.Location = new System.Drawing.Point(213, 0);
            panelEx1.MouseDownBackColor = System.Drawing.Color.Empty;
            panelEx1.MouseOverBackColor = System.Drawing.Color.Empty;
            panelEx1.MouseWheelEnabled = true;
            panelEx1.Name = "panelEx1";
            panelEx1.SeparatorColor = System.Drawing.SystemColors.ControlDark;
            panelEx1.SeparatorWidth = 1;
            panelEx1.ShowHSeparator = false;
            panelEx1.ShowVSeparator = true;
            panelEx1.Size = new System.Drawing.Size(5, 567);
            panelEx1.TabIndex = 0;
            panelEx1.UseCurvatureLeftBottom = true;
            panelEx1.UseCurvatureLeftTop = true;
            panelEx1.UseCurvatureRightBottom = true;
            panelEx1.UseCurvatureRightTop = true;
            panelEx1.UseCuttingLeftBottom = true;
            panelEx1.UseCuttingLeftTop = true;
            panelEx1.UseCuttingRightBottom = true;
            panelEx1.UseCuttingRightTop = true;
            // 
            // panel3
            // 
            panel3.Controls.Add(linerPanel2);
            panel3.Dock = System.Windows.Forms.DockStyle.Bottom;
            panel3.Location = new System.Drawing.Point(0, 572);
            panel3.Name = "panel3";
            panel3.Size = new System.Drawing.Size(766, 75);
            panel3.TabIndex = 0;
            // 
            // linerPanel2
            // 
            linerPanel2.Controls.Add(linerPanel1);
            linerPanel2.Dock = System.Windows.Forms.DockStyle.Fill;
            linerPanel2.Header.FontSize = 0F;
            linerPanel2.Header.ForeColor = System.Drawing.SystemColors.ControlText;
            linerPanel2.Header.Padding = new System.Windows.Forms.Padding(0, 0, 4, 0);
            linerPanel2.Header.Text = "";
            linerPanel2.Header.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            linerPanel2.Header.Visible = false;
            linerPanel2.Header.Width = 150;
            linerPanel2.Location = new System.Drawing.Point(0, 0);
            linerPanel2.Name = "linerPanel2";
            linerPanel2.Size = new System.Drawing.Size(766, 75);
            linerPanel2.TabIndex = 1;
            linerPanel2.UnderlineColor = System.Drawing.SystemColors.ControlDark;
            linerPanel2.UnderlineVisible = false;
            // 
            // linerPanel1
            // 
            linerPanel1.Controls.Add(btnCancel);
            linerPanel1.Controls.Add(btnEnd);
            linerPanel1.Header.FontSize = 0F;
            linerPanel1.Header.ForeColor = System.Drawing.SystemColors.ControlText;
            linerPanel1.Header.Padding = new System.Windows.Forms.Padding(0, 0, 4, 0);
            linerPanel1.Header.Text = "";
            linerPanel1.Header.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            linerPanel1.Header.Visible = false;
            linerPanel1.Header.Width = 150;
            linerPanel2.SetHorizontalDock(linerPanel1, Ralvero.Common.UI.LinerPanelHorizontalDock.Center);
            linerPanel1.Location = new System.Drawing.Point(133, 0);
            linerPanel1.Name = "linerPanel1";
            linerPanel1.Size = new System.Drawing.Size(500, 75);
            linerPanel1.TabIndex = 0;
            linerPanel1.UnderlineColor = System.Drawing.SystemColors.ControlDark;
            linerPanel1.UnderlineVisible = false;
            linerPanel2.SetVerticalDock(linerPanel1, Ralvero.Common.UI.LinerPanelVerticalDock.Fill);
            // 
            // btnCancel
            // 
            btnCancel.BackgroundImage = (System.Drawing.Image)resources.GetObject("btnCancel.BackgroundImage");
            btnCancel.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch;
            btnCancel.BackgroundSize = 0;
            btnCancel.DisabledImage = null;
            btnCancel.EnabledImage = null;
            btnCancel.FillColor = System.Drawing.Color.Transparent;
            btnCancel.FillColor2 = System.Drawing.Color.Transparent;
            linerPanel1.SetHorizontalDock(btnCancel, Ralvero.Common.UI.LinerPanelHorizontalDock.Center);
            btnCancel.Location = new System.Drawing.Point(295, 12);
            btnCancel.Name = "btnCancel";
            btnCancel.Size = new System.Drawing.Size(160, 50);
            btnCancel.Style = Ralvero.Common.UI.ButtonStyle.Normal;
            btnCancel.TabIndex = 1;
            btnCancel.Text = "||キャンセル||";
            btnCancel.UseVisualStyleBackColor = true;
            linerPanel1.SetVerticalDock(btnCancel, Ralvero.Common.UI.LinerPanelVerticalDock.Center);
            btnCancel.Click += new System.EventHandler(btnCancel_Click);
            // 
            // btnEnd
            // 
            btnEnd.BackgroundImage = (System.Drawing.Image)resources.GetObject("btnEnd.BackgroundImage");
            btnEnd.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch;
            btnEnd.BackgroundSize = 0;
            btnEnd.DisabledImage = null;
            btnEnd.EnabledImage = null;
            btnEnd.FillColor = System.Drawing.Color.Transparent;
            btnEnd.FillColor2 = System.Drawing.Color.Transparent;
            linerPanel1.SetHorizontalDock(btnEnd, Ralvero.Common.UI.LinerPanelHorizontalDock.Center);
            btnEnd.Location = new System.Drawing.Point(45, 12);
            btnEnd.Name = "btnEnd";
            btnEnd.Size = new System.Drawing.Size(160, 50);
            btnEnd.Style = Ralvero.Common.UI.ButtonStyle.Normal;
            btnEnd.TabIndex = 0;
            btnEnd.Text = "||設定完了||";
            btnEnd.UseVisualStyleBackColor = true;
            linerPanel1.SetVerticalDock(btnEnd, Ralvero.Common.UI.LinerPanelVerticalDock.Center);
            btnEnd.Click += new System.EventHandler(btnEnd_Click);
            // 
            // editor
            // 
            editor.ConfigToCtl += new System.EventHandler(editor_ConfigToCtl);
            editor.CtlToConfig += new System.EventHandler(editor_CtlToConfig);
            // 
            // panelEx2
            // 
            panelEx2.AutoScrollControlIntoView = true;
            panelEx2.BackColor = System.Drawing.Color.Transparent;
            panelEx2.BorderColor = System.Drawing.Color.Black;
            panelEx2.BorderStyle = System.Drawing.Drawing2D.DashStyle.Solid;
            panelEx2.BorderWidth = 0;
            panelEx2.Curvature = 0;
            panelEx2.Cutting = 0;
            panelEx2.Dock = System.Windows.Forms.DockStyle.Bottom;
            panelEx2.FillColor = System.Drawing.Color.Transparent;
            panelEx2.FillColor2 = System.Drawing.Color.Transparent;
            panelEx2.FillColor2Position = 0.5F;
            panelEx2.FillColor3 = System.Drawing.Color.Empty;
            panelEx2.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal;
            panelEx2.Location = new System.Drawing.Point(0, 567);
            panelEx2.MouseDownBackColor = System.Drawing.Color.Empty;
            panelEx2.MouseOverBackColor = System.Drawing.Color.Empty;
            panelEx2.MouseWheelEnabled = true;
            panelEx2.Name = "panelEx2";
            panelEx2.SeparatorColor = System.Drawing.SystemColors.ControlDark;
            panelEx2.SeparatorWidth = 1;
            panelEx2.ShowHSeparator = true;
            panelEx2.ShowVSeparator = false;
            panelEx2.Size = new System.Drawing.Size(766, 5);
            panelEx2.TabIndex = 2;
            panelEx2.UseCurvatureLeftBottom = true;
            panelEx2.UseCurvatureLeftTop = true;
            panelEx2.UseCurvatureRightBottom = true;
            panelEx2.UseCurvatureRightTop = true;
            panelEx2.UseCuttingLeftBottom = true;
            panelEx2.UseCuttingLeftTop = true;
            panelEx2.UseCuttingRightBottom = true;
            panelEx2.UseCuttingRightTop = true;
            // 
            // ConfigEditCtrl
            // 
            AutoScaleMode = System.Windows.Forms.AutoScaleMode.None;
            Name = "ConfigEditCtrl";
            Size = new System.Drawing.Size(866, 647);
            Load += new System.EventHandler(ConfigEditCtrl_Load);
            pnlMain.ResumeLayout(false);
            panel1.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)dgvMcList).EndInit();
            panel2.ResumeLayout(false);
            panel2.PerformLayout();
            pnlMcConfigWarning.ResumeLayout(false);
            pnlMcConfigWarning.PerformLayout();
            pnlMcConfig.ResumeLayout(false);
            pnlMcConfig.PerformLayout();
            pnlStopConfig.ResumeLayout(false);
            linerPanel11.ResumeLayout(false);
            linerPanel11.PerformLayout();
            linerPanel10.ResumeLayout(false);
            linerPanel10.PerformLayout();
            linerPanel9.ResumeLayout(false);
            linerPanel8.ResumeLayout(false);
            linerPanel8.PerformLayout();
            pnlConfig.ResumeLayout(false);
            linerPanel6.ResumeLayout(false);
            linerPanel6.PerformLayout();
            linerPanel5.ResumeLayout(false);
            linerPanel5.PerformLayout();
            linerPanel4.ResumeLayout(false);
            linerPanel4.PerformLayout();
            linerPanel3.ResumeLayout(false);
            linerPanel7.ResumeLayout(false);
            linerPanel12.ResumeLayout(false);
            linerPanel12.PerformLayout();
            panel3.ResumeLayout(false);
            linerPanel2.ResumeLayout(false);
            linerPanel1.ResumeLayout(false);
            ResumeLayout(false);
        }
        #endregion
    }
}
