namespace Ralvero.VALVARIO.HighSpeedSamplingPlugin
{
    partial class ThresholdSettingPage
    {
        private System.ComponentModel.IContainer components = null;

        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(ThresholdSettingPage));
            Ralvero.Common.UI.DataGridViewMouseOverCellStyle dataGridViewMouseOverCellStyle1 = new Ralvero.Common.UI.DataGridViewMouseOverCellStyle();
            Ralvero.Common.UI.DataGridViewSortOption dataGridViewSortOption1 = new Ralvero.Common.UI.DataGridViewSortOption();
            this.editor = new Ralvero.Common.UI.Editor(this.components);
            this.linerPanel1 = new Ralvero.Common.UI.LinerPanel();
            this.btnDataSelect = new Ralvero.VALVARIO.KMLib.Controls.KmButton();
            this.panel1 = new System.Windows.Forms.Panel();
            this.highSamplingGraph = new Ralvero.VALVARIO.KMLib.CutResults.HighSamplingGraphCtrl();
            this.kmSplitter1 = new Ralvero.VALVARIO.KMLib.Controls.KmSplitter();
            this.panel2 = new System.Windows.Forms.Panel();
            this.panel3 = new System.Windows.Forms.Panel();
            this.linerPanel2 = new Ralvero.Common.UI.LinerPanel();
            this.lblMacroTarget = new System.Windows.Forms.Label();
            this.dgv = new Ralvero.VALVARIO.KMLib.Controls.KmDataGridView();
            this.clmGraphVisible = new Ralvero.Common.UI.DataGridViewCheckBoxExColumn();
            this.clmAxis = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.clmDataName = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.clmThreashEnabled = new Ralvero.Common.UI.DataGridViewCheckBoxExColumn();
            this.clmThreshold = new Ralvero.Common.UI.DataGridViewNumericColumn();
            this.clmBlank = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.panel4 = new System.Windows.Forms.Panel();
            this.linerPanel3 = new Ralvero.Common.UI.LinerPanel();
            this.btnEnd = new Ralvero.VALVARIO.KMLib.Controls.PrimaryButton();
            this.pnlMain.SuspendLayout();
            this.linerPanel1.SuspendLayout();
            this.panel1.SuspendLayout();
            this.panel2.SuspendLayout();
            this.panel3.SuspendLayout();
            this.linerPanel2.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.dgv)).BeginInit();
            this.panel4.SuspendLayout();
            this.linerPanel3.SuspendLayout();
            this.SuspendLayout();
            // 
            // pnlMain
            // 
            this.pnlMain.Controls.Add(this.panel2);
            this.pnlMain.Controls.Add(this.panel4);
            this.pnlMain.Controls.Add(this.kmSplitter1);
            this.pnlMain.Controls.Add(this.panel1);
            this.pnlMain.Controls.Add(this.linerPanel1);
            this.pnlMain.Size = new System.Drawing.Size(1300, 800);
            this.pnlMain.TabIndex = 1;
            // 
            // editor
            // 
            this.editor.ConfigToCtl += new System.EventHandler(this.editor_ConfigToCtl);
            this.editor.CtlToConfig += new System.EventHandler(this.editor_CtlToConfig);
            this.editor.AfterUpdate += new System.EventHandler(this.editor_AfterUpdate);
            // 
            // linerPanel1
            // 
            this.linerPanel1.Controls.Add(this.btnDataSelect);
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
            this.linerPanel1.Padding = new System.Windows.Forms.Padding(3);
            this.linerPanel1.Size = new System.Drawing.Size(1300, 45);
            this.linerPanel1.TabIndex = 0;
            this.linerPanel1.UnderlineColor = System.Drawing.SystemColors.ControlDark;
            this.linerPanel1.UnderlineVisible = false;
            // 
            // btnDataSelect
            // 
            this.btnDataSelect.AutoSize = true;
            this.btnDataSelect.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("btnDataSelect.BackgroundImage")));
            this.btnDataSelect.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch;
            this.btnDataSelect.BackgroundSize = 0;
            this.btnDataSelect.DisabledImage = null;
            this.btnDataSelect.EnabledImage = null;
            this.btnDataSelect.FillColor = System.Drawing.Color.Transparent;
            this.btnDataSelect.FillColor2 = System.Drawing.Color.Transparent;
            this.linerPanel1.SetHorizontalDock(this.btnDataSelect, Ralvero.Common.UI.LinerPanelHorizontalDock.Left);
            this.btnDataSelect.Location = new System.Drawing.Point(3, 3);
            this.btnDataSelect.Name = "btnDataSelect";
            this.btnDataSelect.Size = new System.Drawing.Size(165, 39);
            this.btnDataSelect.Style = Ralvero.Common.UI.ButtonStyle.Normal;
            this.btnDataSelect.TabIndex = 0;
            this.btnDataSelect.Text = "||グラフ表示工程選択||";
            this.btnDataSelect.UseVisualStyleBackColor = true;
            this.linerPanel1.SetVerticalDock(this.btnDataSelect, Ralvero.Common.UI.LinerPanelVerticalDock.Fill);
            this.btnDataSelect.Click += new System.EventHandler(this.btnDataSelect_Click);
            // 
            // panel1
            // 
            this.panel1.Controls.Add(this.highSamplingGraph);
            this.panel1.Dock = System.Windows.Forms.DockStyle.Top;
            this.panel1.Location = new System.Drawing.Point(0, 45);
            this.panel1.Name = "panel1";
            this.panel1.Size = new System.Drawing.Size(1300, 343);
            this.panel1.TabIndex = 1;
            // 
            // highSamplingGraph
            // 
            this.highSamplingGraph.Dock = System.Windows.Forms.DockStyle.Fill;
            this.highSamplingGraph.IgnoreNoiseFilterValue = true;
            this.highSamplingGraph.Location = new System.Drawing.Point(0, 0);
            this.highSamplingGraph.Name = "highSamplingGraph";
            this.highSamplingGraph.Padding = new System.Windows.Forms.Padding(3);
            this.highSamplingGraph.Size = new System.Drawing.Size(1300, 343);
            this.highSamplingGraph.TabIndex = 0;
            // 
            // kmSplitter1
            // 
            this.kmSplitter1.BackColor = System.Drawing.Color.Transparent;
            this.kmSplitter1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom;
            this.kmSplitter1.CanExpand = false;
            this.kmSplitter1.Dock = System.Windows.Forms.DockStyle.Top;
            this.kmSplitter1.Location = new System.Drawing.Point(0, 388);
            this.kmSplitter1.MinSize = 0;
            this.kmSplitter1.MouseOverBackColor = System.Drawing.Color.Empty;
            this.kmSplitter1.Name = "kmSplitter1";
            this.kmSplitter1.Size = new System.Drawing.Size(1300, 10);
            this.kmSplitter1.TabIndex = 2;
            this.kmSplitter1.TabStop = false;
            // 
            // panel2
            // 
            this.panel2.Controls.Add(this.panel3);
            this.panel2.Controls.Add(this.dgv);
            this.panel2.Dock = System.Windows.Forms.DockStyle.Fill;
            this.panel2.Location = new System.Drawing.Point(0, 398);
            this.panel2.Name = "panel2";
            this.panel2.Size = new System.Drawing.Size(1300, 321);
            this.panel2.TabIndex = 3;
            // 
            // panel3
            // 
            this.panel3.Controls.Add(this.linerPanel2);
            this.panel3.Dock = System.Windows.Forms.DockStyle.Fill;
            this.panel3.Location = new System.Drawing.Point(0, 116);
            this.panel3.Name = "panel3";
            this.panel3.Size = new System.Drawing.Size(1300, 205);
            this.panel3.TabIndex = 0;
            // 
            // linerPanel2
            // 
            this.linerPanel2.Controls.Add(this.lblMacroTarget);
            this.linerPanel2.Dock = System.Windows.Forms.DockStyle.Fill;
            this.linerPanel2.Header.FontSize = 0F;
            this.linerPanel2.Header.ForeColor = System.Drawing.SystemColors.ControlText;
            this.linerPanel2.Header.Padding = new System.Windows.Forms.Padding(0, 0, 4, 0);
            this.linerPanel2.Header.Text = "";
            this.linerPanel2.Header.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.linerPanel2.Header.Visible = false;
            this.linerPanel2.Header.Width = 150;
            this.linerPanel2.Location = new System.Drawing.Point(0, 0);
            this.linerPanel2.Name = "linerPanel2";
            this.linerPanel2.Padding = new System.Windows.Forms.Padding(5);
            this.linerPanel2.Size = new System.Drawing.Size(1300, 205);
            this.linerPanel2.TabIndex = 0;
            this.linerPanel2.UnderlineColor = System.Drawing.SystemColors.ControlDark;
            this.linerPanel2.UnderlineVisible = false;
            // 
            // lblMacroTarget
            // 
            this.lblMacroTarget.AutoSize = true;
            this.linerPanel2.SetHorizontalDock(this.lblMacroTarget, Ralvero.Common.UI.LinerPanelHorizontalDock.Left);
            this.lblMacroTarget.Location = new System.Drawing.Point(5, 5);
            this.lblMacroTarget.Name = "lblMacroTarget";
            this.lblMacroTarget.Size = new System.Drawing.Size(31, 16);
            this.lblMacroTarget.TabIndex = 0;
            this.lblMacroTarget.Text = "***";
            this.linerPanel2.SetVerticalDock(this.lblMacroTarget, Ralvero.Common.UI.LinerPanelVerticalDock.Fill);
            // 
            // dgv
            // 
            this.dgv.AllowUserToAddRows = false;
            this.dgv.AllowUserToDeleteRows = false;
            this.dgv.AllowUserToResizeColumns = false;
            this.dgv.AllowUserToResizeRows = false;
            this.dgv.BorderColor = System.Drawing.SystemColors.ControlDarkDark;
            this.dgv.BorderStyle = System.Windows.Forms.BorderStyle.None;
            this.dgv.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableWithoutHeaderText;
            this.dgv.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize;
            this.dgv.Columns.AddRange(new System.Windows.Forms.DataGridViewColumn[] {
            this.clmGraphVisible,
            this.clmAxis,
            this.clmDataName,
            this.clmThreashEnabled,
            this.clmThreshold,
            this.clmBlank});
            this.dgv.Dock = System.Windows.Forms.DockStyle.Top;
            this.dgv.DoubleBuffered = true;
            this.dgv.HideSelection = true;
            this.dgv.Location = new System.Drawing.Point(0, 0);
            dataGridViewMouseOverCellStyle1.BackColor = System.Drawing.Color.Empty;
            dataGridViewMouseOverCellStyle1.ColumnFrozenIgnore = false;
            dataGridViewMouseOverCellStyle1.ForeColor = System.Drawing.Color.Empty;
            dataGridViewMouseOverCellStyle1.RowFrozenIgnore = false;
            dataGridViewMouseOverCellStyle1.SelectionBackColor = System.Drawing.Color.Empty;
            dataGridViewMouseOverCellStyle1.SelectionForeColor = System.Drawing.Color.Empty;
            dataGridViewMouseOverCellStyle1.Target = Ralvero.Common.UI.DataGridViewMouseOverCellStyleTarget.None;
            this.dgv.MouseOverCellStyle = dataGridViewMouseOverCellStyle1;
            this.dgv.Name = "dgv";
            this.dgv.ReadOnlyCellSkip = false;
            this.dgv.RowHeadersVisible = false;
            this.dgv.RowTemplate.Height = 25;
            this.dgv.Size = new System.Drawing.Size(1300, 116);
            dataGridViewSortOption1.ValueEmptyIsLast = false;
            this.dgv.SortOption = dataGridViewSortOption1;
            this.dgv.TabIndex = 1;
            this.dgv.UseEditMenu = false;
            this.dgv.VisualStyle = Ralvero.VALVARIO.KMLib.Controls.DataGridViewVisualStyle.Standard;
            this.dgv.CellValidated += new System.Windows.Forms.DataGridViewCellEventHandler(this.dgv_CellValidated);
            // 
            // clmGraphVisible
            // 
            this.clmGraphVisible.HeaderText = "||グラフ表示||";
            this.clmGraphVisible.Name = "clmGraphVisible";
            this.clmGraphVisible.Visible = false;
            this.clmGraphVisible.Width = 80;
            // 
            // clmAxis
            // 
            this.clmAxis.HeaderText = "||対象軸||";
            this.clmAxis.Name = "clmAxis";
            this.clmAxis.ReadOnly = true;
            this.clmAxis.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable;
            // 
            // clmDataName
            // 
            this.clmDataName.HeaderText = "||データ名||";
            this.clmDataName.Name = "clmDataName";
            this.clmDataName.ReadOnly = true;
            this.clmDataName.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable;
            this.clmDataName.Width = 300;
            // 
            // clmThreashEnabled
            // 
            this.clmThreashEnabled.HeaderText = "||閾値判定有効||";
            this.clmThreashEnabled.Name = "clmThreashEnabled";
            this.clmThreashEnabled.Width = 80;
            // 
            // clmThreshold
            // 
            this.clmThreshold.HeaderText = "||閾値||";
            this.clmThreshold.Name = "clmThreshold";
            this.clmThreshold.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable;
            // 
            // clmBlank
            // 
            this.clmBlank.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill;
            this.clmBlank.HeaderText = "";
            this.clmBlank.Name = "clmBlank";
            this.clmBlank.ReadOnly = true;
            // 
            // panel4
            // 
            this.panel4.Controls.Add(this.linerPanel3);
            this.panel4.Dock = System.Windows.Forms.DockStyle.Bottom;
            this.panel4.Location = new System.Drawing.Point(0, 719);
            this.panel4.Name = "panel4";
            this.panel4.Size = new System.Drawing.Size(1300, 81);
            this.panel4.TabIndex = 1;
            // 
            // linerPanel3
            // 
            this.linerPanel3.Controls.Add(this.btnEnd);
            this.linerPanel3.Dock = System.Windows.Forms.DockStyle.Fill;
            this.linerPanel3.Header.FontSize = 0F;
            this.linerPanel3.Header.ForeColor = System.Drawing.SystemColors.ControlText;
            this.linerPanel3.Header.Padding = new System.Windows.Forms.Padding(0, 0, 4, 0);
            this.linerPanel3.Header.Text = "";
            this.linerPanel3.Header.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.linerPanel3.Header.Visible = false;
            this.linerPanel3.Header.Width = 150;
            this.linerPanel3.Location = new System.Drawing.Point(0, 0);
            this.linerPanel3.Name = "linerPanel3";
            this.linerPanel3.Size = new System.Drawing.Size(1300, 81);
            this.linerPanel3.TabIndex = 0;
            this.linerPanel3.UnderlineColor = System.Drawing.SystemColors.ControlDark;
            this.linerPanel3.UnderlineVisible = false;
            // 
            // btnEnd
            // 
            this.btnEnd.BackColor = System.Drawing.Color.Transparent;
            this.btnEnd.Font = new System.Drawing.Font("Meiryo UI", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.linerPanel3.SetHorizontalDock(this.btnEnd, Ralvero.Common.UI.LinerPanelHorizontalDock.Center);
            this.btnEnd.Image = null;
            this.btnEnd.Location = new System.Drawing.Point(550, 10);
            this.btnEnd.Name = "btnEnd";
            this.btnEnd.Size = new System.Drawing.Size(200, 60);
            this.btnEnd.TabIndex = 0;
            this.btnEnd.Text = "||設定完了||";
            this.linerPanel3.SetVerticalDock(this.btnEnd, Ralvero.Common.UI.LinerPanelVerticalDock.Center);
            this.btnEnd.Click += new System.EventHandler(this.btnEnd_Click);
            // 
            // ThresholdSettingPage
            // 
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None;
            this.Name = "ThresholdSettingPage";
            this.Size = new System.Drawing.Size(1400, 800);
            this.Load += new System.EventHandler(this.ThresholdSettingPage_Load);
            this.VisibleChanged += new System.EventHandler(this.ThresholdSettingPage_VisibleChanged);
            this.pnlMain.ResumeLayout(false);
            this.linerPanel1.ResumeLayout(false);
            this.linerPanel1.PerformLayout();
            this.panel1.ResumeLayout(false);
            this.panel2.ResumeLayout(false);
            this.panel3.ResumeLayout(false);
            this.linerPanel2.ResumeLayout(false);
            this.linerPanel2.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.dgv)).EndInit();
            this.panel4.ResumeLayout(false);
            this.linerPanel3.ResumeLayout(false);
            this.ResumeLayout(false);

        }

        private Ralvero.Common.UI.Editor editor;
        private Ralvero.Common.UI.LinerPanel linerPanel1;
        private Ralvero.VALVARIO.KMLib.Controls.KmButton btnDataSelect;
        private Ralvero.VALVARIO.KMLib.Controls.KmSplitter kmSplitter1;
        private System.Windows.Forms.Panel panel1;
        private System.Windows.Forms.Panel panel2;
        private System.Windows.Forms.Panel panel3;
        private Ralvero.VALVARIO.KMLib.Controls.KmDataGridView dgv;
        private Ralvero.Common.UI.LinerPanel linerPanel2;
        private System.Windows.Forms.Label lblMacroTarget;
        private System.Windows.Forms.Panel panel4;
        private Ralvero.Common.UI.LinerPanel linerPanel3;
        private Ralvero.VALVARIO.KMLib.Controls.PrimaryButton btnEnd;
        private Ralvero.VALVARIO.KMLib.CutResults.HighSamplingGraphCtrl highSamplingGraph;
        private Ralvero.Common.UI.DataGridViewCheckBoxExColumn clmGraphVisible;
        private System.Windows.Forms.DataGridViewTextBoxColumn clmAxis;
        private System.Windows.Forms.DataGridViewTextBoxColumn clmDataName;
        private Ralvero.Common.UI.DataGridViewCheckBoxExColumn clmThreashEnabled;
        private Ralvero.Common.UI.DataGridViewNumericColumn clmThreshold;
        private System.Windows.Forms.DataGridViewTextBoxColumn clmBlank;
    }
}
