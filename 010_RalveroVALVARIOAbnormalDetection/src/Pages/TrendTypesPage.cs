/*
 * Learning-wizard page where the user picks which data items are used, either trends of the first
 * cut result or CSV columns, depending on Config.SrcDataType. OnNavigatingInner fills a grid with
 * one row per item: a check cell with the item name, followed by up to 499 sample values in
 * read-only columns. Flow maps the checks both ways. Config.TrendInfos or Config.CsvColIndexes set
 * the check cells and row tint, and the checked rows are written back after the lists are cleared.
 * GoForward reports the change, validates the selection for the active source type, and then moves
 * on.
 */
using System;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using Ralvero.Common.Data;
using Ralvero.Common.UI;
using Ralvero.VALVARIO.KMLib.Controls;
using Ralvero.VALVARIO.KMLib.Work;
using GalleVio.Ai;

namespace Ralvero.VALVARIO.AbnormalDetectionAiPlugin.Pages
{
    internal class TrendTypesPage : LearningPageBase
    {
        public TrendTypesPage()
        {
            InitializeComponent();
            Gui.Init(this);
            label2.Text = ResStr(1); // 対象とするデータ項目を選択してください。
        }

        public override bool CanUsePrevButton => true;
        public override bool CanUseNextButton => true;

        public override void GoForward()
        {
            // Runs before the validators and before NavigateNext.
            OnCtlChange(true);

            // データ妥当性確認

            // トレンド
            if (SrcDataTypeMixIn.IsProcess(Config.SrcDataType))
            {
                LearningConfigMixIn.ValidateTrendInfos(Config);
            }

            // CSV
            if (SrcDataTypeMixIn.IsCsv(Config.SrcDataType))
            {
                LearningConfigMixIn.ValidateColIndexes(Config);
            }

            NavigateNext();
        }

        protected override EditorFlow<LearningSeq> Flow
        {
            get
            {
                var flow = new EditorFlow<LearningSeq>(Seq);

                // コンフィグ -> コントロール
                flow.AddConfigToCtl(() =>
                {
                    // トレンド
                    if (SrcDataTypeMixIn.IsProcess(Config.SrcDataType))
                    {
                        // Each row's Tag was set to its trend info in OnNavigatingInner, so
                        // membership in Config.TrendInfos decides the check.
                        foreach (DataGridViewRow i in dgv.Rows.ToList())
                        {
                            var trendInfo = i.TagOrDefault<CutResultTrendInfo>();

                            var value = Config.TrendInfos.Contains(trendInfo);

                            i.Cell(colCheck).Value = value;
                        }
                    }

                    // CSV
                    if (SrcDataTypeMixIn.IsCsv(Config.SrcDataType))
                    {
                        foreach (DataGridViewRow i in dgv.Rows.ToList())
                        {
                            // For CSV the row index is the column index, so rows must stay in
                            // ColNames order.
                            var value = Config.CsvColIndexes.Contains(i.Index);

                            i.Cell(colCheck).Value = value;
                        }
                    }

                    // 行の見た目調整

                    foreach (DataGridViewRow i in dgv.Rows.ToList())
                    {
                        // Checked rows get the accent color blended with the back color at 0.8.
                        // Color.Empty resets unchecked rows, so a row loses its tint when it is
                        // unchecked.
                        i.DefaultCellStyle.SetBackColors(i.Cell(colCheck).Value.Equals(true) ? Gui.AccentColor.Blend(Gui.BackColor, 0.8) : Color.Empty);
                    }
                });

                // コンフィグ <- コントロール
                flow.AddCtlToConfig(() =>
                {
                    // トレンド
                    if (SrcDataTypeMixIn.IsProcess(Config.SrcDataType))
                    {
                        // The list is cleared and rebuilt from checked rows, so unchecked items
                        // drop out and the order follows the grid rows.
                        Config.TrendInfos.Clear();

                        foreach (DataGridViewRow i in dgv.Rows.ToList())
                        {
                            var trendInfo = i.TagOrDefault<CutResultTrendInfo>();

                            if (i.Cell(colCheck).Value.Equals(true))
                            {
                                Config.TrendInfos.Add(trendInfo);
                            }
                        }
                    }

                    // CSV
                    if (SrcDataTypeMixIn.IsCsv(Config.SrcDataType))
                    {
                        Config.CsvColIndexes.Clear();

                        foreach (DataGridViewRow i in dgv.Rows.ToList())
                        {
                            if (i.Cell(colCheck).Value.Equals(true))
                            {
                                // Stores the row index, which the reverse mapping reads back as a
                                // CSV column index.
                                Config.CsvColIndexes.Add(i.Index);
                            }
                        }
                    }
                });

                return flow;
            }
        }

        protected override void OnNavigatingInner()
        {
            // 列数を増やす
            dgv.ColumnCount = 500;

            // 見た目調整
            foreach (DataGridViewColumn i in dgv.Columns.ToList().Skip(1))
            {
                // Every column except the check column, at index 0, gets a fixed width and stays
                // non-editable, so only the check cell can be changed.
                i.Width = 100;
                i.ReadOnly = true;
            }

            // データ項目 <- コンフィグ
            {
                // トレンド
                if (SrcDataTypeMixIn.IsProcess(Config.SrcDataType))
                {
                    var trendInfos = Result.GetValidTrendInfos();

                    // One row per valid trend; with no trends the grid is empty.
                    dgv.RowCount = trendInfos.Count;

                    foreach (DataGridViewRow i in dgv.Rows.ToList())
                    {
                        var trendInfo = trendInfos[i.Index];

                        // Flow reads this Tag back with TagOrDefault to match rows against
                        // Config.TrendInfos.
                        i.Tag = trendInfo;
                        i.Cell(colCheck).AsCheckEx().Text = trendInfo.NameWithUnit;

                        var list = Result.FirstCutResult.TargetPathResult.GetTrend(trendInfo);

                        foreach (DataGridViewColumn j in dgv.Columns.ToList().Skip(1))
                        {
                            // Grid column j shows sample j.Index - 1. For example, column 1 shows
                            // sample 0, and with 500 columns the last shown sample is 498.
                            // Positions past the end of the list become NaN.
                            var v = list.ValueOrDefault(j.Index - 1, float.NaN);
                            {
                                i.Cell(j).Value = v.ToString("", "");
                            }
                        }
                    }
                }

                // CSV
                if (SrcDataTypeMixIn.IsCsv(Config.SrcDataType))
                {
                    var names = Seq.Result.ColNames;

                    dgv.RowCount = names.Count;

                    foreach (DataGridViewRow i in dgv.Rows.ToList())
                    {
                        i.Cell(colCheck).AsCheckEx().Text = names[i.Index];

                        foreach (DataGridViewColumn j in dgv.Columns.ToList().Skip(1))
                        {
                            // The grid row index picks the CSV column named in the check cell, and
                            // the grid column picks the position j.Index - 1, so the CSV appears
                            // transposed. Missing cells fall back to an empty string and then to
                            // NaN.
                            var v = Result.FirstCsv.Get(j.Index - 1, i.Index, "").ToFloat(float.NaN);
                            {
                                i.Cell(j).Value = v.ToString("", "");
                            }
                        }
                    }
                }

                // Runs after both fills, once rows and tags are in place.
                LearningConfigMixIn.RefreshTrendInfos(Config, Result);
            }

            // 見た目調整
            foreach (DataGridViewRow i in dgv.Rows.ToList())
            {
                // Enabled per row after all rows exist, because RowCount was only just set above.
                i.Cell(colCheck).AsCheckEx().AllSelectMenuUse = true;
            }
            // Shows the first item's name, or an empty string when there are no items.
            lblName.Text = Result.Items.FirstOrDefault()?.Name ?? "";
        }

        // イベントハンドラ

        private void dgv_CellClick(object sender, DataGridViewCellEventArgs e)
        {
            // Any cell click, including a click on a value cell, reports a control change.
            OnCtlChange(true);
        }

        #region リソース関連

        /// <summary>
        /// Looks up text number no under the "TrendTypesPage" key.
        /// </summary>
        private static string ResStr(int no)
            => Ralvero.VALVARIO.AbnormalDetectionAiPlugin.ViewerPlugin.ResStr.Get("TrendTypesPage", no);

        #endregion

        #region デザイナコード

        /// <summary> 
        /// Clean up any resources being used.
        /// </summary>
        /// <param name="disposing">true if managed resources should be disposed; otherwise, false.</param>
        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        #region Windows フォーム デザイナで生成されたコード

        /// <summary> 
        /// デザイナ サポートに必要なメソッドです。このメソッドの内容を 
        /// コード エディタで変更しないでください。
        /// </summary>
        private void InitializeComponent()
        {
            System.Windows.Forms.DataGridViewCellStyle dataGridViewCellStyle4 = new System.Windows.Forms.DataGridViewCellStyle();
            Ralvero.Common.UI.DataGridViewMouseOverCellStyle dataGridViewMouseOverCellStyle2 = new Ralvero.Common.UI.DataGridViewMouseOverCellStyle();
            Ralvero.Common.UI.DataGridViewSortOption dataGridViewSortOption3 = new Ralvero.Common.UI.DataGridViewSortOption();
            System.Windows.Forms.DataGridViewCellStyle dataGridViewCellStyle5 = new System.Windows.Forms.DataGridViewCellStyle();
            this.panel1 = new System.Windows.Forms.Panel();
            this.label2 = new System.Windows.Forms.Label();
            this.linerPanel1 = new Ralvero.Common.UI.LinerPanel();
            this.dgv = new Ralvero.VALVARIO.KMLib.Controls.KmDataGridView();
            this.colCheck = new Ralvero.Common.UI.DataGridViewCheckBoxExColumn();
            this.lblName = new System.Windows.Forms.Label();
            this.pnlMain.SuspendLayout();
            this.panel1.SuspendLayout();
            this.linerPanel1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.dgv)).BeginInit();
            this.SuspendLayout();
            // 
            // pnlMain
            // 
            this.pnlMain.Controls.Add(this.dgv);
            this.pnlMain.Controls.Add(this.lblName);
            this.pnlMain.Controls.Add(this.linerPanel1);
            this.pnlMain.Size = new System.Drawing.Size(800, 600);
            this.pnlMain.TabIndex = 1;
            // 
            // panel1
            // 
            this.panel1.Controls.Add(this.label2);
            this.linerPanel1.SetHorizontalDock(this.panel1, Ralvero.Common.UI.LinerPanelHorizontalDock.Fill);
            this.panel1.Location = new System.Drawing.Point(0, 0);
            this.panel1.Name = "panel1";
            this.panel1.Size = new System.Drawing.Size(800, 70);
            this.panel1.TabIndex = 0;
            this.linerPanel1.SetVerticalDock(this.panel1, Ralvero.Common.UI.LinerPanelVerticalDock.Fill);
            // 
            // label2
            // 
            this.label2.Dock = System.Windows.Forms.DockStyle.Fill;
            this.label2.Font = new System.Drawing.Font("MS UI Gothic", 15.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.label2.Location = new System.Drawing.Point(0, 0);
            this.label2.Name = "label2";
            this.label2.Size = new System.Drawing.Size(800, 70);
            this.label2.TabIndex = 3;
            this.label2.Text = "||対象とするデータ項目を選択してください。||";
            this.label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // linerPanel1
            // 
            this.linerPanel1.Controls.Add(this.panel1);
            this.linerPanel1.Dock = System.Windows.Forms.DockStyle.Top;
            this.linerPanel1.Header.FontSize = 0F;
            this.linerPanel1.Header.ForeColor = System.Drawing.SystemColors.ControlText;
            this.linerPanel1.Header.Padding = new System.Windows.Forms.Padding(0, 0, 4, 0);
            this.linerPanel1.Header.Text = "";
            this.linerPanel1.Header.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.linerPanel1.Header.Visible = false;
            this.linerPanel1.Header.Width = 150;
            this.linerPanel1.Location = new System.Drawing.Point(0, 0);
            this.linerPanel1.Name = "linerPanel1";
            this.linerPanel1.Size = new System.Drawing.Size(800, 70);
            this.linerPanel1.TabIndex = 2;
            this.linerPanel1.UnderlineColor = System.Drawing.SystemColors.ControlDark;
            this.linerPanel1.UnderlineVisible = false;
            // 
            // dgv
            // 
            this.dgv.AllowUserToAddRows = false;
            this.dgv.AllowUserToDeleteRows = false;
            this.dgv.AllowUserToResizeColumns = false;
            this.dgv.AllowUserToResizeRows = false;
            this.dgv.BorderColor = System.Drawing.SystemColors.ControlDarkDark;
            this.dgv.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableWithoutHeaderText;
            this.dgv.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize;
            this.dgv.ColumnHeadersVisible = false;
            this.dgv.Columns.AddRange(new System.Windows.Forms.DataGridViewColumn[] {
            this.colCheck});
            dataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft;
            dataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Window;
            dataGridViewCellStyle4.Font = new System.Drawing.Font("MS UI Gothic", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            dataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.ControlText;
            dataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Window;
            dataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.ControlText;
            dataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.False;
            this.dgv.DefaultCellStyle = dataGridViewCellStyle4;
            this.dgv.Dock = System.Windows.Forms.DockStyle.Fill;
            this.dgv.DoubleBuffered = true;
            this.dgv.HideSelection = false;
            this.dgv.Location = new System.Drawing.Point(0, 90);
            dataGridViewMouseOverCellStyle2.BackColor = System.Drawing.Color.Empty;
            dataGridViewMouseOverCellStyle2.ColumnFrozenIgnore = false;
            dataGridViewMouseOverCellStyle2.ForeColor = System.Drawing.Color.Empty;
            dataGridViewMouseOverCellStyle2.RowFrozenIgnore = false;
            dataGridViewMouseOverCellStyle2.SelectionBackColor = System.Drawing.Color.Empty;
            dataGridViewMouseOverCellStyle2.SelectionForeColor = System.Drawing.Color.Empty;
            dataGridViewMouseOverCellStyle2.Target = Ralvero.Common.UI.DataGridViewMouseOverCellStyleTarget.All;
            this.dgv.MouseOverCellStyle = dataGridViewMouseOverCellStyle2;
            this.dgv.Name = "dgv";
            this.dgv.ReadOnlyCellSkip = false;
            this.dgv.RowHeadersVisible = false;
            this.dgv.RowTemplate.Height = 40;
            this.dgv.ShowCellErrors = false;
            this.dgv.ShowCellToolTips = false;
            this.dgv.ShowEditingIcon = false;
            this.dgv.ShowRowErrors = false;
            this.dgv.Size = new System.Drawing.Size(800, 510);
            dataGridViewSortOption3.ValueEmptyIsLast = false;
            this.dgv.SortOption = dataGridViewSortOption3;
            this.dgv.TabIndex = 11;
            this.dgv.UseEditMenu = false;
            this.dgv.VisualStyle = Ralvero.VALVARIO.KMLib.Controls.DataGridViewVisualStyle.Highlight;
            this.dgv.CellClick += new System.Windows.Forms.DataGridViewCellEventHandler(this.dgv_CellClick);
            // 
            // colCheck
            // 
            dataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft;
            dataGridViewCellStyle5.NullValue = false;
            this.colCheck.DefaultCellStyle = dataGridViewCellStyle5;
            this.colCheck.Frozen = true;
            this.colCheck.HeaderText = "";
            this.colCheck.Name = "colCheck";
            this.colCheck.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic;
            this.colCheck.Width = 300;
            // 
            // lblName
            // 
            this.lblName.Dock = System.Windows.Forms.DockStyle.Top;
            this.lblName.Font = new System.Drawing.Font("MS UI Gothic", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.lblName.Location = new System.Drawing.Point(0, 70);
            this.lblName.Name = "lblName";
            this.lblName.Size = new System.Drawing.Size(800, 20);
            this.lblName.TabIndex = 12;
            this.lblName.Text = "***";
            this.lblName.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
            // 
            // TrendTypesPage
            // 
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None;
            this.Name = "TrendTypesPage";
            this.Size = new System.Drawing.Size(900, 600);
            this.pnlMain.ResumeLayout(false);
            this.panel1.ResumeLayout(false);
            this.linerPanel1.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.dgv)).EndInit();
            this.ResumeLayout(false);

        }

        #endregion

        private System.ComponentModel.IContainer components;
        private System.Windows.Forms.Panel panel1;
        private System.Windows.Forms.Label label2;
        private LinerPanel linerPanel1;
        /// <summary>
        /// Column 0 is colCheck, which is frozen and 300 wide. The remaining columns hold sample
        /// values and are added at navigation time.
        /// </summary>
        private KmDataGridView dgv;
        private DataGridViewCheckBoxExColumn colCheck;
        private System.Windows.Forms.Label lblName;

        #endregion
    }
}
