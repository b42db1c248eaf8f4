/*
 * A wizard page for the automatic learning settings. It lets the user tick which tools supply
 * learning data, switch a chip-change range filter on or off and set its minimum and maximum, and
 * pick which operation types to include. The Flow property builds an EditorFlow over Seq whose
 * steps copy Config into the controls and the controls back into Config. Grid clicks and control
 * events call OnCtlChange(true), and GoForward does the same before it validates the tool numbers
 * and moves on. OnNavigatingInner rebuilds the grid rows from Seq.Tools, and the flow's tool steps
 * read and write those rows.
 */
using System;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using Ralvero.Common.Data;
using Ralvero.Common.UI;
using Ralvero.VALVARIO.KMLib.Controls;
using Ralvero.VALVARIO.KMLib.ToolRelated;
using static Ralvero.VALVARIO.AbnormalDetectionAiPlugin.ViewerPlugin;
using static Ralvero.Common.UI.DataGridViewMixIn;
using static Ralvero.Common.UI.DataGridViewCellStyleMixIn;
using static Ralvero.Common.UI.DataGridViewRowMixIn;
using static Ralvero.Common.UI.DataGridViewCellMixIn;
using static Ralvero.Common.UI.DataGridViewBandMixIn;
using static Ralvero.Common.Data.BoolMixIn;
using static Ralvero.Common.Data.ColorMixIn;

namespace Ralvero.VALVARIO.AbnormalDetectionAiPlugin.Pages
{
    internal class FilterForAutoPage : AutoLearningPageBase
    {
        //=====================================================================================================
        //=== 自動学習設定 絞り込み 編集画面.
        //===    工具毎に学習データに使用するかを設定するグリッドリストなど
        //=====================================================================================================

        /// <summary>
        /// Constructor.
        /// </summary>
        public FilterForAutoPage()
        {
            InitializeComponent();
            Gui.Init(this);

            //----- Resource -----
            label5.Text = ResStr(1);
            label3.Text = ResStr(2);
            blnChipChangeUse.FalseText = ResStr(3);
            blnChipChangeUse.TrueText = ResStr(4);

            label4.Text = ResStr(5);
            label1.Text = ResStr(6);

            // rdoCutOnly and rdoIncludeFastFeed are assigned again below with resource numbers 14
            // and 13, and those later texts are the ones that stay on screen.
            rdoCutOnly.Text = ResStr(8);
            rdoIncludeFastFeed.Text = ResStr(9);
            label7.Text = ResStr(10);
            label2.Text = ResStr(11);
            rdoIncludeAll.Text = ResStr(12);
            rdoIncludeFastFeed.Text = ResStr(13);
            rdoCutOnly.Text = ResStr(14);
        }

        /// <summary>戻るボタンが使用可能かどうか</summary>
        public override bool CanUsePrevButton => true;
        /// <summary>進むボタンが使用可能かどうか</summary>
        public override bool CanUseNextButton => true;
        /// <summary>このページから先に進む時に1回呼ばれます。</summary>
        public override void GoForward()
        {
            // Change handling runs first, then ValidateToolNos works on Config, and only then does
            // NavigateNext leave the page.
            OnCtlChange(true);

            AutoLearningConfigMixIn.ValidateToolNos(Config);
            NavigateNext();
        }

        /// <summary>
        /// A new flow is built on every read, with its steps added in the order they run.
        /// </summary>
        protected override EditorFlow<AutoLearningSeq> Flow
        {
            get
            {
                EditorFlow<AutoLearningSeq> flow = new EditorFlow<AutoLearningSeq>(Seq);

                // Each grid row's Tag carries its Tool, and a row is ticked when that tool's
                // number is in Config.ToolNos.
                flow.AddConfigToCtl(delegate ()
                {
                    foreach (DataGridViewRow row in dgvTools.Rows)
                    {
                        Tool tool = row.TagOrDefault<Tool>();
                        bool check = Config.ToolNos.Contains(tool.No);
                        row.Cell(colCheck).Value = check;
                    }

                    //----- check -> BackColor -----
                    foreach (DataGridViewRow row in dgvTools.Rows)
                    {
                        // Ticked rows get the accent color blended 0.8 toward the background, and
                        // unticked rows get Color.Empty, which clears the tint.
                        row.DefaultCellStyle.SetBackColors(
                            row.Cell(colCheck).Value.Equals(true) ? Gui.AccentColor.Blend(Gui.BackColor, 0.8) : Color.Empty);
                    }
                });
                flow.AddCtlToConfig(delegate ()
                {
                    // ToolNos is cleared and refilled from the ticked rows in grid order, so
                    // unticking a row removes its tool number on the next pass.
                    Config.ToolNos.Clear();
                    foreach (DataGridViewRow row in dgvTools.Rows)
                    {
                        Tool tool = row.TagOrDefault<Tool>();
                        // The cell value is compared as a boxed bool, so only an actual true
                        // counts as ticked.
                        if (row.Cell(colCheck).Value.Equals(true))
                        {
                            Config.ToolNos.Add(tool.No);
                        }
                    }
                });

                flow.Add(blnChipChangeUse, x => x.Config.ChipChangeUse);
                flow.Add(delegate ()
                {
                    // The min/max range panel is shown only while the chip-change filter is
                    // enabled.
                    pnlChipChangeRange.Visible = Config.ChipChangeUse;
                });
                // The third selector gives ChipChangeMinRange alongside the bound value, and the
                // max box below follows the same pattern.
                flow.Add(numChipChangeMin, x => x.Config.ChipChangeMin, x => x.Config.ChipChangeMinRange);
                flow.Add(numChipChangeMax, x => x.Config.ChipChangeMax, x => x.Config.ChipChangeMaxRange);

                flow.AddConfigToCtl(delegate ()
                {
                    // The two flags map to three radio buttons. IncludeAllOperationType=true
                    // selects rdoIncludeAll whatever IncludeFastFeed is. With IncludeAll false,
                    // IncludeFastFeed=true selects rdoIncludeFastFeed, and both false selects
                    // rdoCutOnly.
                    rdoCutOnly.Checked = Config.IncludeFastFeed.Not() && Config.IncludeAllOperationType.Not();
                    rdoIncludeFastFeed.Checked = Config.IncludeFastFeed && Config.IncludeAllOperationType.Not();
                    rdoIncludeAll.Checked = Config.IncludeAllOperationType;
                });
                flow.AddCtlToConfig(delegate ()
                {
                    // This is the reverse mapping. All sets both flags true, FastFeed sets
                    // true/false, and CutOnly sets both false, so a round trip keeps the same
                    // button selected.
                    Config.IncludeFastFeed = rdoIncludeFastFeed.Checked || rdoIncludeAll.Checked;
                    Config.IncludeAllOperationType = rdoIncludeAll.Checked;
                });

                return flow;
            }
        }

        /// <summary>次のページへ遷移する前に呼ばれます.</summary>
        protected override void OnNavigatingInner()
        {
            // ToolNames is rebuilt with the same keys as Seq.Tools, each mapped to that tool's
            // Name.
            Config.ToolNames = Seq.Tools.ToDictionary(x => x.Key, x => x.Value.Name);
            // One row per tool, labelled with the tool number and diameter joined by ":".
            dgvTools.RefreshRows<Tool>(Seq.Tools.Values, delegate (DataGridViewRow row, Tool tool)
            {
                row.Cell(colCheck).AsCheckEx().Text = tool.ToolNoStrWithToolDia(":");
            });
            foreach (DataGridViewRow row in dgvTools.Rows)
            {
                // Turns on the select-all menu on every row's check cell once the rows are
                // rebuilt.
                row.Cell(colCheck).AsCheckEx().AllSelectMenuUse = true;
            }
        }
        //=====================================================================================================
        private void dgv_CellClick(object sender, DataGridViewCellEventArgs e)
        {
            // Any cell click, including ticking a tool, goes through the same change path as the
            // other controls.
            OnCtlChange(true);
        }
        private void ctl_CtlChange(object sender, EventArgs e)
        {
            OnCtlChange(true);
        }
        /// <summary>
        /// Texts are looked up by number under the "ToolForAutoPage" resource section.
        /// </summary>
        private static string ResStr(int no) => ViewerPlugin.ResStr.Get("ToolForAutoPage", no);

        //=====================================================================================================
        private System.ComponentModel.IContainer components = null;

        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        /// <summary>
        /// Children docked Top stack in reverse of their Add order, as their Locations show, so
        /// panel5 sits at the top and pnlOperationTypeSelect at the bottom. The numeric boxes start
        /// at 10 and 80 and report changes on Validated, while the toggle starts enabled.
        /// </summary>
        private void InitializeComponent()
        {
            System.Windows.Forms.DataGridViewCellStyle dataGridViewCellStyle1 = new System.Windows.Forms.DataGridViewCellStyle();
            Ralvero.Common.UI.DataGridViewMouseOverCellStyle dataGridViewMouseOverCellStyle1 = new Ralvero.Common.UI.DataGridViewMouseOverCellStyle();
            Ralvero.Common.UI.DataGridViewSortOption dataGridViewSortOption1 = new Ralvero.Common.UI.DataGridViewSortOption();
            System.Windows.Forms.DataGridViewCellStyle dataGridViewCellStyle2 = new System.Windows.Forms.DataGridViewCellStyle();
            this.linerPanel1 = new Ralvero.Common.UI.LinerPanel();
            this.panel1 = new System.Windows.Forms.Panel();
            this.pnlOperationTypeSelect = new System.Windows.Forms.Panel();
            this.panelEx3 = new Ralvero.Common.UI.PanelEx();
            this.linerPanel3 = new Ralvero.Common.UI.LinerPanel();
            this.rdoIncludeAll = new Ralvero.VALVARIO.KMLib.Controls.KmRadioButton();
            this.rdoIncludeFastFeed = new Ralvero.VALVARIO.KMLib.Controls.KmRadioButton();
            this.rdoCutOnly = new Ralvero.VALVARIO.KMLib.Controls.KmRadioButton();
            this.label7 = new System.Windows.Forms.Label();
            this.pnlChipChange = new System.Windows.Forms.Panel();
            this.panelEx2 = new Ralvero.Common.UI.PanelEx();
            this.pnlChipChangeRange = new System.Windows.Forms.Panel();
            this.linerPanel2 = new Ralvero.Common.UI.LinerPanel();
            this.label6 = new System.Windows.Forms.Label();
            this.numChipChangeMax = new Ralvero.Common.UI.NumericBox();
            this.label5 = new System.Windows.Forms.Label();
            this.numChipChangeMin = new Ralvero.Common.UI.NumericBox();
            this.label3 = new System.Windows.Forms.Label();
            this.blnChipChangeUse = new Ralvero.Common.UI.BoolBox();
            this.label4 = new System.Windows.Forms.Label();
            this.panelEx1 = new Ralvero.Common.UI.PanelEx();
            this.dgvTools = new Ralvero.VALVARIO.KMLib.Controls.KmDataGridView();
            this.colCheck = new Ralvero.Common.UI.DataGridViewCheckBoxExColumn();
            this.label1 = new System.Windows.Forms.Label();
            this.panel4 = new System.Windows.Forms.Panel();
            this.panel3 = new System.Windows.Forms.Panel();
            this.label2 = new System.Windows.Forms.Label();
            this.panel5 = new System.Windows.Forms.Panel();
            this.pnlMain.SuspendLayout();
            this.linerPanel1.SuspendLayout();
            this.panel1.SuspendLayout();
            this.pnlOperationTypeSelect.SuspendLayout();
            this.linerPanel3.SuspendLayout();
            this.pnlChipChange.SuspendLayout();
            this.pnlChipChangeRange.SuspendLayout();
            this.linerPanel2.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.dgvTools)).BeginInit();
            this.SuspendLayout();
            // 
            // pnlMain
            // 
            this.pnlMain.Controls.Add(this.linerPanel1);
            this.pnlMain.Size = new System.Drawing.Size(800, 781);
            this.pnlMain.TabIndex = 1;
            // 
            // linerPanel1
            // 
            this.linerPanel1.AutoSize = true;
            this.linerPanel1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink;
            this.linerPanel1.Controls.Add(this.panel1);
            this.linerPanel1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.linerPanel1.Header.FontSize = 0F;
            this.linerPanel1.Header.ForeColor = System.Drawing.SystemColors.ControlText;
            this.linerPanel1.Header.Padding = new System.Windows.Forms.Padding(0, 0, 4, 0);
            this.linerPanel1.Header.Text = "";
            this.linerPanel1.Header.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.linerPanel1.Header.Visible = false;
            this.linerPanel1.Header.Width = 150;
            this.linerPanel1.Location = new System.Drawing.Point(0, 0);
            this.linerPanel1.Name = "linerPanel1";
            this.linerPanel1.Size = new System.Drawing.Size(800, 781);
            this.linerPanel1.TabIndex = 3;
            this.linerPanel1.UnderlineColor = System.Drawing.SystemColors.ControlDark;
            this.linerPanel1.UnderlineVisible = false;
            // 
            // panel1
            // 
            this.panel1.Controls.Add(this.pnlOperationTypeSelect);
            this.panel1.Controls.Add(this.pnlChipChange);
            this.panel1.Controls.Add(this.panelEx1);
            this.panel1.Controls.Add(this.dgvTools);
            this.panel1.Controls.Add(this.label1);
            this.panel1.Controls.Add(this.panel4);
            this.panel1.Controls.Add(this.panel3);
            this.panel1.Controls.Add(this.label2);
            this.panel1.Controls.Add(this.panel5);
            this.linerPanel1.SetHorizontalDock(this.panel1, Ralvero.Common.UI.LinerPanelHorizontalDock.Center);
            this.panel1.Location = new System.Drawing.Point(50, 0);
            this.panel1.MaximumSize = new System.Drawing.Size(700, 0);
            this.panel1.MinimumSize = new System.Drawing.Size(700, 0);
            this.panel1.Name = "panel1";
            this.panel1.Size = new System.Drawing.Size(700, 781);
            this.panel1.TabIndex = 0;
            this.linerPanel1.SetVerticalDock(this.panel1, Ralvero.Common.UI.LinerPanelVerticalDock.Fill);
            // 
            // pnlOperationTypeSelect
            // 
            this.pnlOperationTypeSelect.AutoSize = true;
            this.pnlOperationTypeSelect.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink;
            this.pnlOperationTypeSelect.Controls.Add(this.panelEx3);
            this.pnlOperationTypeSelect.Controls.Add(this.linerPanel3);
            this.pnlOperationTypeSelect.Controls.Add(this.label7);
            this.pnlOperationTypeSelect.Dock = System.Windows.Forms.DockStyle.Top;
            this.pnlOperationTypeSelect.Location = new System.Drawing.Point(0, 578);
            this.pnlOperationTypeSelect.Name = "pnlOperationTypeSelect";
            this.pnlOperationTypeSelect.Size = new System.Drawing.Size(700, 96);
            this.pnlOperationTypeSelect.TabIndex = 25;
            // 
            // panelEx3
            // 
            this.panelEx3.AutoScrollControlIntoView = true;
            this.panelEx3.BackColor = System.Drawing.Color.Transparent;
            this.panelEx3.BorderColor = System.Drawing.Color.Black;
            this.panelEx3.BorderStyle = System.Drawing.Drawing2D.DashStyle.Solid;
            this.panelEx3.BorderWidth = 0;
            this.panelEx3.Curvature = 0;
            this.panelEx3.Cutting = 0;
            this.panelEx3.Dock = System.Windows.Forms.DockStyle.Top;
            this.panelEx3.FillColor = System.Drawing.Color.Transparent;
            this.panelEx3.FillColor2 = System.Drawing.Color.Transparent;
            this.panelEx3.FillColor2Position = 0.5F;
            this.panelEx3.FillColor3 = System.Drawing.Color.Empty;
            this.panelEx3.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal;
            this.panelEx3.Location = new System.Drawing.Point(0, 56);
            this.panelEx3.MouseDownBackColor = System.Drawing.Color.Empty;
            this.panelEx3.MouseOverBackColor = System.Drawing.Color.Empty;
            this.panelEx3.MouseWheelEnabled = true;
            this.panelEx3.Name = "panelEx3";
            this.panelEx3.SeparatorColor = System.Drawing.SystemColors.ControlDark;
            this.panelEx3.SeparatorWidth = 1;
            this.panelEx3.ShowHSeparator = true;
            this.panelEx3.ShowVSeparator = false;
            this.panelEx3.Size = new System.Drawing.Size(700, 40);
            this.panelEx3.TabIndex = 19;
            this.panelEx3.UseCurvatureLeftBottom = true;
            this.panelEx3.UseCurvatureLeftTop = true;
            this.panelEx3.UseCurvatureRightBottom = true;
            this.panelEx3.UseCurvatureRightTop = true;
            this.panelEx3.UseCuttingLeftBottom = true;
            this.panelEx3.UseCuttingLeftTop = true;
            this.panelEx3.UseCuttingRightBottom = true;
            this.panelEx3.UseCuttingRightTop = true;
            // 
            // linerPanel3
            // 
            this.linerPanel3.Controls.Add(this.rdoIncludeAll);
            this.linerPanel3.Controls.Add(this.rdoIncludeFastFeed);
            this.linerPanel3.Controls.Add(this.rdoCutOnly);
            this.linerPanel3.Dock = System.Windows.Forms.DockStyle.Top;
            this.linerPanel3.Header.FontSize = 0F;
            this.linerPanel3.Header.ForeColor = System.Drawing.SystemColors.ControlText;
            this.linerPanel3.Header.Padding = new System.Windows.Forms.Padding(0, 0, 4, 0);
            this.linerPanel3.Header.Text = "";
            this.linerPanel3.Header.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.linerPanel3.Header.Visible = false;
            this.linerPanel3.Header.Width = 150;
            this.linerPanel3.Location = new System.Drawing.Point(0, 16);
            this.linerPanel3.Name = "linerPanel3";
            this.linerPanel3.Size = new System.Drawing.Size(700, 40);
            this.linerPanel3.TabIndex = 17;
            this.linerPanel3.UnderlineColor = System.Drawing.SystemColors.ControlDark;
            this.linerPanel3.UnderlineVisible = false;
            // 
            // rdoIncludeAll
            // 
            this.rdoIncludeAll.AutoSize = true;
            this.rdoIncludeAll.Font = new System.Drawing.Font("MS UI Gothic", 15.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.linerPanel3.SetHorizontalDock(this.rdoIncludeAll, Ralvero.Common.UI.LinerPanelHorizontalDock.Left);
            this.rdoIncludeAll.Location = new System.Drawing.Point(304, 0);
            this.rdoIncludeAll.Name = "rdoIncludeAll";
            this.rdoIncludeAll.Padding = new System.Windows.Forms.Padding(0, 0, 10, 0);
            this.rdoIncludeAll.Size = new System.Drawing.Size(165, 40);
            this.rdoIncludeAll.TabIndex = 25;
            this.rdoIncludeAll.TabStop = true;
            this.rdoIncludeAll.Text = "||絞り込みなし||";
            this.rdoIncludeAll.UseVisualStyleBackColor = true;
            this.linerPanel3.SetVerticalDock(this.rdoIncludeAll, Ralvero.Common.UI.LinerPanelVerticalDock.Fill);
            this.rdoIncludeAll.CheckedChanged += new System.EventHandler(this.ctl_CtlChange);
            // 
            // rdoIncludeFastFeed
            // 
            this.rdoIncludeFastFeed.AutoSize = true;
            this.rdoIncludeFastFeed.Font = new System.Drawing.Font("MS UI Gothic", 15.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.linerPanel3.SetHorizontalDock(this.rdoIncludeFastFeed, Ralvero.Common.UI.LinerPanelHorizontalDock.Left);
            this.rdoIncludeFastFeed.Location = new System.Drawing.Point(136, 0);
            this.rdoIncludeFastFeed.Name = "rdoIncludeFastFeed";
            this.rdoIncludeFastFeed.Padding = new System.Windows.Forms.Padding(0, 0, 10, 0);
            this.rdoIncludeFastFeed.Size = new System.Drawing.Size(168, 40);
            this.rdoIncludeFastFeed.TabIndex = 24;
            this.rdoIncludeFastFeed.TabStop = true;
            this.rdoIncludeFastFeed.Text = "||加工と早送り||";
            this.rdoIncludeFastFeed.UseVisualStyleBackColor = true;
            this.linerPanel3.SetVerticalDock(this.rdoIncludeFastFeed, Ralvero.Common.UI.LinerPanelVerticalDock.Fill);
            this.rdoIncludeFastFeed.CheckedChanged += new System.EventHandler(this.ctl_CtlChange);
            // 
            // rdoCutOnly
            // 
            this.rdoCutOnly.AutoSize = true;
            this.rdoCutOnly.Font = new System.Drawing.Font("MS UI Gothic", 15.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.linerPanel3.SetHorizontalDock(this.rdoCutOnly, Ralvero.Common.UI.LinerPanelHorizontalDock.Left);
            this.rdoCutOnly.Location = new System.Drawing.Point(0, 0);
            this.rdoCutOnly.Name = "rdoCutOnly";
            this.rdoCutOnly.Padding = new System.Windows.Forms.Padding(0, 0, 10, 0);
            this.rdoCutOnly.Size = new System.Drawing.Size(136, 40);
            this.rdoCutOnly.TabIndex = 23;
            this.rdoCutOnly.TabStop = true;
            this.rdoCutOnly.Text = "||加工のみ||";
            this.rdoCutOnly.UseVisualStyleBackColor = true;
            this.linerPanel3.SetVerticalDock(this.rdoCutOnly, Ralvero.Common.UI.LinerPanelVerticalDock.Fill);
            this.rdoCutOnly.CheckedChanged += new System.EventHandler(this.ctl_CtlChange);
            // 
            // label7
            // 
            this.label7.AutoSize = true;
            this.label7.Dock = System.Windows.Forms.DockStyle.Top;
            this.label7.Font = new System.Drawing.Font("MS UI Gothic", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.label7.Location = new System.Drawing.Point(0, 0);
            this.label7.Name = "label7";
            this.label7.Size = new System.Drawing.Size(119, 16);
            this.label7.TabIndex = 16;
            this.label7.Text = "||対象稼働状況||";
            // 
            // pnlChipChange
            // 
            this.pnlChipChange.AutoSize = true;
            this.pnlChipChange.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink;
            this.pnlChipChange.Controls.Add(this.panelEx2);
            this.pnlChipChange.Controls.Add(this.pnlChipChangeRange);
            this.pnlChipChange.Controls.Add(this.blnChipChangeUse);
            this.pnlChipChange.Controls.Add(this.label4);
            this.pnlChipChange.Dock = System.Windows.Forms.DockStyle.Top;
            this.pnlChipChange.Location = new System.Drawing.Point(0, 426);
            this.pnlChipChange.Name = "pnlChipChange";
            this.pnlChipChange.Size = new System.Drawing.Size(700, 152);
            this.pnlChipChange.TabIndex = 24;
            // 
            // panelEx2
            // 
            this.panelEx2.AutoScrollControlIntoView = true;
            this.panelEx2.BackColor = System.Drawing.Color.Transparent;
            this.panelEx2.BorderColor = System.Drawing.Color.Black;
            this.panelEx2.BorderStyle = System.Drawing.Drawing2D.DashStyle.Solid;
            this.panelEx2.BorderWidth = 0;
            this.panelEx2.Curvature = 0;
            this.panelEx2.Cutting = 0;
            this.panelEx2.Dock = System.Windows.Forms.DockStyle.Top;
            this.panelEx2.FillColor = System.Drawing.Color.Transparent;
            this.panelEx2.FillColor2 = System.Drawing.Color.Transparent;
            this.panelEx2.FillColor2Position = 0.5F;
            this.panelEx2.FillColor3 = System.Drawing.Color.Empty;
            this.panelEx2.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal;
            this.panelEx2.Location = new System.Drawing.Point(0, 112);
            this.panelEx2.MouseDownBackColor = System.Drawing.Color.Empty;
            this.panelEx2.MouseOverBackColor = System.Drawing.Color.Empty;
            this.panelEx2.MouseWheelEnabled = true;
            this.panelEx2.Name = "panelEx2";
            this.panelEx2.SeparatorColor = System.Drawing.SystemColors.ControlDark;
            this.panelEx2.SeparatorWidth = 1;
            this.panelEx2.ShowHSeparator = true;
            this.panelEx2.ShowVSeparator = false;
            this.panelEx2.Size = new System.Drawing.Size(700, 40);
            this.panelEx2.TabIndex = 18;
            this.panelEx2.UseCurvatureLeftBottom = true;
            this.panelEx2.UseCurvatureLeftTop = true;
            this.panelEx2.UseCurvatureRightBottom = true;
            this.panelEx2.UseCurvatureRightTop = true;
            this.panelEx2.UseCuttingLeftBottom = true;
            this.panelEx2.UseCuttingLeftTop = true;
            this.panelEx2.UseCuttingRightBottom = true;
            this.panelEx2.UseCuttingRightTop = true;
            // 
            // pnlChipChangeRange
            // 
            this.pnlChipChangeRange.AutoSize = true;
            this.pnlChipChangeRange.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink;
            this.pnlChipChangeRange.Controls.Add(this.linerPanel2);
            this.pnlChipChangeRange.Controls.Add(this.label3);
            this.pnlChipChangeRange.Dock = System.Windows.Forms.DockStyle.Top;
            this.pnlChipChangeRange.Location = new System.Drawing.Point(0, 56);
            this.pnlChipChangeRange.Name = "pnlChipChangeRange";
            this.pnlChipChangeRange.Size = new System.Drawing.Size(700, 56);
            this.pnlChipChangeRange.TabIndex = 22;
            // 
            // linerPanel2
            // 
            this.linerPanel2.Controls.Add(this.label6);
            this.linerPanel2.Controls.Add(this.numChipChangeMax);
            this.linerPanel2.Controls.Add(this.label5);
            this.linerPanel2.Controls.Add(this.numChipChangeMin);
            this.linerPanel2.Dock = System.Windows.Forms.DockStyle.Top;
            this.linerPanel2.Header.FontSize = 0F;
            this.linerPanel2.Header.ForeColor = System.Drawing.SystemColors.ControlText;
            this.linerPanel2.Header.Padding = new System.Windows.Forms.Padding(0, 0, 4, 0);
            this.linerPanel2.Header.Text = "";
            this.linerPanel2.Header.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.linerPanel2.Header.Visible = false;
            this.linerPanel2.Header.Width = 150;
            this.linerPanel2.Location = new System.Drawing.Point(0, 16);
            this.linerPanel2.Name = "linerPanel2";
            this.linerPanel2.Size = new System.Drawing.Size(700, 40);
            this.linerPanel2.TabIndex = 21;
            this.linerPanel2.UnderlineColor = System.Drawing.SystemColors.ControlDark;
            this.linerPanel2.UnderlineVisible = false;
            // 
            // label6
            // 
            this.label6.Font = new System.Drawing.Font("MS UI Gothic", 15.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.linerPanel2.SetHorizontalDock(this.label6, Ralvero.Common.UI.LinerPanelHorizontalDock.Left);
            this.label6.Location = new System.Drawing.Point(360, 0);
            this.label6.Name = "label6";
            this.label6.Size = new System.Drawing.Size(40, 40);
            this.label6.TabIndex = 23;
            this.label6.Text = "%";
            this.label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.linerPanel2.SetVerticalDock(this.label6, Ralvero.Common.UI.LinerPanelVerticalDock.Fill);
            // 
            // numChipChangeMax
            // 
            this.numChipChangeMax.Font = new System.Drawing.Font("MS UI Gothic", 15.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.linerPanel2.SetHorizontalDock(this.numChipChangeMax, Ralvero.Common.UI.LinerPanelHorizontalDock.Left);
            this.numChipChangeMax.Increment = new decimal(new int[] { 0, 0, 0, 0 });
            this.numChipChangeMax.Location = new System.Drawing.Point(210, 6);
            this.numChipChangeMax.Name = "numChipChangeMax";
            this.numChipChangeMax.Size = new System.Drawing.Size(150, 28);
            this.numChipChangeMax.TabIndex = 22;
            this.numChipChangeMax.Text = "80";
            this.numChipChangeMax.Value = new decimal(new int[] { 80, 0, 0, 0 });
            this.linerPanel2.SetVerticalDock(this.numChipChangeMax, Ralvero.Common.UI.LinerPanelVerticalDock.Center);
            this.numChipChangeMax.Validated += new System.EventHandler(this.ctl_CtlChange);
            // 
            // label5
            // 
            this.label5.Font = new System.Drawing.Font("MS UI Gothic", 15.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.linerPanel2.SetHorizontalDock(this.label5, Ralvero.Common.UI.LinerPanelHorizontalDock.Left);
            this.label5.Location = new System.Drawing.Point(150, 0);
            this.label5.Name = "label5";
            this.label5.Size = new System.Drawing.Size(60, 40);
            this.label5.TabIndex = 21;
            this.label5.Text = "||～||";
            this.label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            this.linerPanel2.SetVerticalDock(this.label5, Ralvero.Common.UI.LinerPanelVerticalDock.Fill);
            // 
            // numChipChangeMin
            // 
            this.numChipChangeMin.Font = new System.Drawing.Font("MS UI Gothic", 15.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.linerPanel2.SetHorizontalDock(this.numChipChangeMin, Ralvero.Common.UI.LinerPanelHorizontalDock.Left);
            this.numChipChangeMin.Increment = new decimal(new int[] { 0, 0, 0, 0 });
            this.numChipChangeMin.Location = new System.Drawing.Point(0, 6);
            this.numChipChangeMin.Name = "numChipChangeMin";
            this.numChipChangeMin.Size = new System.Drawing.Size(150, 28);
            this.numChipChangeMin.TabIndex = 20;
            this.numChipChangeMin.Text = "10";
            this.numChipChangeMin.Value = new decimal(new int[] { 10, 0, 0, 0 });
            this.linerPanel2.SetVerticalDock(this.numChipChangeMin, Ralvero.Common.UI.LinerPanelVerticalDock.Center);
            this.numChipChangeMin.Validated += new System.EventHandler(this.ctl_CtlChange);
            // 
            // label3
            // 
            this.label3.AutoSize = true;
            this.label3.Dock = System.Windows.Forms.DockStyle.Top;
            this.label3.Font = new System.Drawing.Font("MS UI Gothic", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.label3.Location = new System.Drawing.Point(0, 0);
            this.label3.Name = "label3";
            this.label3.Size = new System.Drawing.Size(222, 16);
            this.label3.TabIndex = 19;
            this.label3.Text = "||学習に使用する刃先変更期間||";
            // 
            // blnChipChangeUse
            // 
            this.blnChipChangeUse.Dock = System.Windows.Forms.DockStyle.Top;
            this.blnChipChangeUse.FalseText = "||無効||";
            this.blnChipChangeUse.Font = new System.Drawing.Font("MS UI Gothic", 15.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.blnChipChangeUse.IsVertical = false;
            this.blnChipChangeUse.Location = new System.Drawing.Point(0, 16);
            this.blnChipChangeUse.Name = "blnChipChangeUse";
            this.blnChipChangeUse.ReversArrange = false;
            this.blnChipChangeUse.Size = new System.Drawing.Size(700, 40);
            this.blnChipChangeUse.Style = Ralvero.Common.UI.BoolBoxStyle.Toggle;
            this.blnChipChangeUse.TabIndex = 18;
            this.blnChipChangeUse.TrueText = "||有効||";
            this.blnChipChangeUse.Value = true;
            this.blnChipChangeUse.ValueChanged += new System.EventHandler(this.ctl_CtlChange);
            // 
            // label4
            // 
            this.label4.AutoSize = true;
            this.label4.Dock = System.Windows.Forms.DockStyle.Top;
            this.label4.Font = new System.Drawing.Font("MS UI Gothic", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.label4.Location = new System.Drawing.Point(0, 0);
            this.label4.Name = "label4";
            this.label4.Size = new System.Drawing.Size(212, 16);
            this.label4.TabIndex = 17;
            this.label4.Text = "||刃先変更期間による絞り込み||";
            // 
            // panelEx1
            // 
            this.panelEx1.AutoScrollControlIntoView = true;
            this.panelEx1.BackColor = System.Drawing.Color.Transparent;
            this.panelEx1.BorderColor = System.Drawing.Color.Black;
            this.panelEx1.BorderStyle = System.Drawing.Drawing2D.DashStyle.Solid;
            this.panelEx1.BorderWidth = 0;
            this.panelEx1.Curvature = 0;
            this.panelEx1.Cutting = 0;
            this.panelEx1.Dock = System.Windows.Forms.DockStyle.Top;
            this.panelEx1.FillColor = System.Drawing.Color.Transparent;
            this.panelEx1.FillColor2 = System.Drawing.Color.Transparent;
            this.panelEx1.FillColor2Position = 0.5F;
            this.panelEx1.FillColor3 = System.Drawing.Color.Empty;
            this.panelEx1.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal;
            this.panelEx1.Location = new System.Drawing.Point(0, 406);
            this.panelEx1.MouseDownBackColor = System.Drawing.Color.Empty;
            this.panelEx1.MouseOverBackColor = System.Drawing.Color.Empty;
            this.panelEx1.MouseWheelEnabled = true;
            this.panelEx1.Name = "panelEx1";
            this.panelEx1.SeparatorColor = System.Drawing.SystemColors.ControlDark;
            this.panelEx1.SeparatorWidth = 1;
            this.panelEx1.ShowHSeparator = false;
            this.panelEx1.ShowVSeparator = false;
            this.panelEx1.Size = new System.Drawing.Size(700, 20);
            this.panelEx1.TabIndex = 26;
            this.panelEx1.UseCurvatureLeftBottom = true;
            this.panelEx1.UseCurvatureLeftTop = true;
            this.panelEx1.UseCurvatureRightBottom = true;
            this.panelEx1.UseCurvatureRightTop = true;
            this.panelEx1.UseCuttingLeftBottom = true;
            this.panelEx1.UseCuttingLeftTop = true;
            this.panelEx1.UseCuttingRightBottom = true;
            this.panelEx1.UseCuttingRightTop = true;
            // 
            // dgvTools
            // 
            this.dgvTools.AllowUserToAddRows = false;
            this.dgvTools.AllowUserToDeleteRows = false;
            this.dgvTools.AllowUserToResizeColumns = false;
            this.dgvTools.AllowUserToResizeRows = false;
            this.dgvTools.BorderColor = System.Drawing.SystemColors.ControlDarkDark;
            this.dgvTools.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableWithoutHeaderText;
            this.dgvTools.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize;
            this.dgvTools.ColumnHeadersVisible = false;
            this.dgvTools.Columns.AddRange(new System.Windows.Forms.DataGridViewColumn[] {
            this.colCheck});
            dataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft;
            dataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Window;
            dataGridViewCellStyle1.Font = new System.Drawing.Font("MS UI Gothic", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            dataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.ControlText;
            dataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Window;
            dataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.ControlText;
            dataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.False;
            this.dgvTools.DefaultCellStyle = dataGridViewCellStyle1;
            this.dgvTools.Dock = System.Windows.Forms.DockStyle.Top;
            this.dgvTools.DoubleBuffered = true;
            this.dgvTools.HideSelection = false;
            this.dgvTools.Location = new System.Drawing.Point(0, 106);
            dataGridViewMouseOverCellStyle1.BackColor = System.Drawing.Color.Empty;
            dataGridViewMouseOverCellStyle1.ColumnFrozenIgnore = false;
            dataGridViewMouseOverCellStyle1.ForeColor = System.Drawing.Color.Empty;
            dataGridViewMouseOverCellStyle1.RowFrozenIgnore = false;
            dataGridViewMouseOverCellStyle1.SelectionBackColor = System.Drawing.Color.Empty;
            dataGridViewMouseOverCellStyle1.SelectionForeColor = System.Drawing.Color.Empty;
            dataGridViewMouseOverCellStyle1.Target = Ralvero.Common.UI.DataGridViewMouseOverCellStyleTarget.Row;
            this.dgvTools.MouseOverCellStyle = dataGridViewMouseOverCellStyle1;
            this.dgvTools.Name = "dgvTools";
            this.dgvTools.ReadOnlyCellSkip = false;
            this.dgvTools.RowHeadersVisible = false;
            this.dgvTools.RowTemplate.Height = 40;
            this.dgvTools.ShowCellErrors = false;
            this.dgvTools.ShowCellToolTips = false;
            this.dgvTools.ShowEditingIcon = false;
            this.dgvTools.ShowRowErrors = false;
            this.dgvTools.Size = new System.Drawing.Size(700, 300);
            dataGridViewSortOption1.ValueEmptyIsLast = false;
            this.dgvTools.SortOption = dataGridViewSortOption1;
            this.dgvTools.TabIndex = 12;
            this.dgvTools.UseEditMenu = false;
            this.dgvTools.VisualStyle = Ralvero.VALVARIO.KMLib.Controls.DataGridViewVisualStyle.Simple;
            this.dgvTools.CellClick += new System.Windows.Forms.DataGridViewCellEventHandler(this.dgv_CellClick);
            // 
            // colCheck
            // 
            this.colCheck.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill;
            dataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft;
            dataGridViewCellStyle2.NullValue = false;
            this.colCheck.DefaultCellStyle = dataGridViewCellStyle2;
            this.colCheck.HeaderText = "";
            this.colCheck.Name = "colCheck";
            this.colCheck.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic;
            // 
            // label1
            // 
            this.label1.AutoSize = true;
            this.label1.Dock = System.Windows.Forms.DockStyle.Top;
            this.label1.Font = new System.Drawing.Font("MS UI Gothic", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.label1.Location = new System.Drawing.Point(0, 90);
            this.label1.Name = "label1";
            this.label1.Size = new System.Drawing.Size(87, 16);
            this.label1.TabIndex = 4;
            this.label1.Text = "||対象工具||";
            // 
            // panel4
            // 
            this.panel4.Dock = System.Windows.Forms.DockStyle.Top;
            this.panel4.Location = new System.Drawing.Point(0, 70);
            this.panel4.Name = "panel4";
            this.panel4.Size = new System.Drawing.Size(700, 20);
            this.panel4.TabIndex = 7;
            // 
            // panel3
            // 
            this.panel3.Dock = System.Windows.Forms.DockStyle.Top;
            this.panel3.Location = new System.Drawing.Point(0, 50);
            this.panel3.Name = "panel3";
            this.panel3.Size = new System.Drawing.Size(700, 20);
            this.panel3.TabIndex = 4;
            // 
            // label2
            // 
            this.label2.Dock = System.Windows.Forms.DockStyle.Top;
            this.label2.Font = new System.Drawing.Font("MS UI Gothic", 15.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.label2.Location = new System.Drawing.Point(0, 20);
            this.label2.Name = "label2";
            this.label2.Size = new System.Drawing.Size(700, 30);
            this.label2.TabIndex = 3;
            this.label2.Text = "||対象データの絞り込みを行ってください。||";
            this.label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // panel5
            // 
            this.panel5.Dock = System.Windows.Forms.DockStyle.Top;
            this.panel5.Location = new System.Drawing.Point(0, 0);
            this.panel5.Name = "panel5";
            this.panel5.Size = new System.Drawing.Size(700, 20);
            this.panel5.TabIndex = 9;
            // 
            // FilterForAutoPage
            // 
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None;
            this.Name = "FilterForAutoPage";
            this.Size = new System.Drawing.Size(900, 781);
            this.pnlMain.ResumeLayout(false);
            this.pnlMain.PerformLayout();
            this.linerPanel1.ResumeLayout(false);
            this.panel1.ResumeLayout(false);
            this.panel1.PerformLayout();
            this.pnlOperationTypeSelect.ResumeLayout(false);
            this.pnlOperationTypeSelect.PerformLayout();
            this.linerPanel3.ResumeLayout(false);
            this.linerPanel3.PerformLayout();
            this.pnlChipChange.ResumeLayout(false);
            this.pnlChipChange.PerformLayout();
            this.pnlChipChangeRange.ResumeLayout(false);
            this.pnlChipChangeRange.PerformLayout();
            this.linerPanel2.ResumeLayout(false);
            this.linerPanel2.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.dgvTools)).EndInit();
            this.ResumeLayout(false);
        }

        private Ralvero.Common.UI.LinerPanel linerPanel1;
        private System.Windows.Forms.Panel panel1;
        private System.Windows.Forms.Label label4;
        private System.Windows.Forms.Label label1;
        private System.Windows.Forms.Panel panel4;
        private System.Windows.Forms.Panel panel3;
        private System.Windows.Forms.Label label2;
        private System.Windows.Forms.Panel panel5;
        private Ralvero.VALVARIO.KMLib.Controls.KmDataGridView dgvTools;
        private Ralvero.Common.UI.DataGridViewCheckBoxExColumn colCheck;
        private Ralvero.Common.UI.BoolBox blnChipChangeUse;
        private System.Windows.Forms.Label label3;
        private Ralvero.Common.UI.LinerPanel linerPanel2;
        private Ralvero.Common.UI.NumericBox numChipChangeMin;
        private Ralvero.Common.UI.NumericBox numChipChangeMax;
        private System.Windows.Forms.Label label5;
        private System.Windows.Forms.Label label6;
        private System.Windows.Forms.Panel pnlChipChangeRange;
        private System.Windows.Forms.Panel pnlChipChange;
        private System.Windows.Forms.Panel pnlOperationTypeSelect;
        private Ralvero.Common.UI.PanelEx panelEx3;
        private Ralvero.Common.UI.LinerPanel linerPanel3;
        private System.Windows.Forms.Label label7;
        private Ralvero.Common.UI.PanelEx panelEx2;
        private Ralvero.Common.UI.PanelEx panelEx1;
        private Ralvero.VALVARIO.KMLib.Controls.KmRadioButton rdoIncludeAll;
        private Ralvero.VALVARIO.KMLib.Controls.KmRadioButton rdoIncludeFastFeed;
        private Ralvero.VALVARIO.KMLib.Controls.KmRadioButton rdoCutOnly;
    }
}
