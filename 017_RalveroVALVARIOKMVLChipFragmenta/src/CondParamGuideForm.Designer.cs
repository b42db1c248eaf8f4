namespace Ralvero.VALVARIO.KMVL.ChipFragmentationPrgs.Forms
{
    partial class CondParamGuideForm
    {
        /// <summary>
        /// 必要なデザイナー変数です。
        /// </summary>
        private System.ComponentModel.IContainer components = null;

        /// <summary>
        /// 使用中のリソースをすべてクリーンアップします。
        /// </summary>
        /// <param name="disposing">マネージ リソースを破棄する場合は true を指定し、その他の場合は false を指定します。</param>
        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        #region Windows フォーム デザイナーで生成されたコード

        /// <summary>
        /// デザイナー サポートに必要なメソッドです。このメソッドの内容を
        /// コード エディターで変更しないでください。
        /// </summary>
        private void InitializeComponent()
        {
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(CondParamGuideForm));
            System.Windows.Forms.DataGridViewCellStyle dataGridViewCellStyle1 = new System.Windows.Forms.DataGridViewCellStyle();
            System.Windows.Forms.DataGridViewCellStyle dataGridViewCellStyle2 = new System.Windows.Forms.DataGridViewCellStyle();
            Ralvero.Common.UI.DataGridViewMouseOverCellStyle dataGridViewMouseOverCellStyle1 = new Ralvero.Common.UI.DataGridViewMouseOverCellStyle();
            System.Windows.Forms.DataGridViewCellStyle dataGridViewCellStyle3 = new System.Windows.Forms.DataGridViewCellStyle();
            Ralvero.Common.UI.DataGridViewSortOption dataGridViewSortOption1 = new Ralvero.Common.UI.DataGridViewSortOption();
            this.btnClose = new Ralvero.VALVARIO.KMLib.Controls.KmButton();
            this.panel1 = new System.Windows.Forms.Panel();
            this.label36 = new System.Windows.Forms.Label();
            this.caption3 = new Ralvero.Common.UI.Caption();
            this.panel2 = new System.Windows.Forms.Panel();
            this.dgvParamGuide = new Ralvero.VALVARIO.KMLib.Controls.KmDataGridView();
            this.label34 = new System.Windows.Forms.Label();
            this.caption2 = new Ralvero.Common.UI.Caption();
            this.label35 = new System.Windows.Forms.Label();
            this.caption1 = new Ralvero.Common.UI.Caption();
            this.colTargetAxisRpm = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.colFreqMag = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.clmAmpMulti = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.pnlMenu.SuspendLayout();
            this.pnlMain.SuspendLayout();
            this.panel1.SuspendLayout();
            this.panel2.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.dgvParamGuide)).BeginInit();
            this.SuspendLayout();
            // 
            // pnlMenu
            // 
            this.pnlMenu.Controls.Add(this.btnClose);
            this.pnlMenu.Location = new System.Drawing.Point(0, 552);
            this.pnlMenu.Size = new System.Drawing.Size(784, 40);
            // 
            // pnlMain
            // 
            this.pnlMain.AutoScroll = true;
            this.pnlMain.AutoSize = true;
            this.pnlMain.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink;
            this.pnlMain.Controls.Add(this.panel1);
            this.pnlMain.Dock = System.Windows.Forms.DockStyle.Top;
            this.pnlMain.Size = new System.Drawing.Size(784, 510);
            // 
            // btnClose
            // 
            this.btnClose.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("btnClose.BackgroundImage")));
            this.btnClose.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch;
            this.btnClose.BackgroundSize = 0;
            this.btnClose.DisabledImage = null;
            this.btnClose.Dock = System.Windows.Forms.DockStyle.Right;
            this.btnClose.EnabledImage = null;
            this.btnClose.FillColor = System.Drawing.Color.Transparent;
            this.btnClose.FillColor2 = System.Drawing.Color.Transparent;
            this.btnClose.Location = new System.Drawing.Point(655, 2);
            this.btnClose.Name = "btnClose";
            this.btnClose.Size = new System.Drawing.Size(127, 36);
            this.btnClose.Style = Ralvero.Common.UI.ButtonStyle.Command;
            this.btnClose.TabIndex = 0;
            this.btnClose.Text = "||閉じる||";
            this.btnClose.UseVisualStyleBackColor = true;
            this.btnClose.Click += new System.EventHandler(this.btnClose_Click);
            // 
            // panel1
            // 
            this.panel1.AutoSize = true;
            this.panel1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink;
            this.panel1.Controls.Add(this.label36);
            this.panel1.Controls.Add(this.caption3);
            this.panel1.Controls.Add(this.panel2);
            this.panel1.Controls.Add(this.label34);
            this.panel1.Controls.Add(this.caption2);
            this.panel1.Controls.Add(this.label35);
            this.panel1.Controls.Add(this.caption1);
            this.panel1.Dock = System.Windows.Forms.DockStyle.Top;
            this.panel1.Location = new System.Drawing.Point(0, 0);
            this.panel1.Name = "panel1";
            this.panel1.Size = new System.Drawing.Size(784, 510);
            this.panel1.TabIndex = 0;
            // 
            // label36
            // 
            this.label36.Dock = System.Windows.Forms.DockStyle.Top;
            this.label36.Location = new System.Drawing.Point(0, 470);
            this.label36.Name = "label36";
            this.label36.Size = new System.Drawing.Size(784, 40);
            this.label36.TabIndex = 19;
            this.label36.Text = "||基本的に、「７」を入力してください。||";
            this.label36.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // caption3
            // 
            this.caption3.CaptionBackColor = System.Drawing.Color.Empty;
            this.caption3.Dock = System.Windows.Forms.DockStyle.Top;
            this.caption3.Location = new System.Drawing.Point(0, 441);
            this.caption3.Name = "caption3";
            this.caption3.Size = new System.Drawing.Size(784, 29);
            this.caption3.Style = Ralvero.Common.UI.CaptionStyle.Small_Title;
            this.caption3.TabIndex = 23;
            this.caption3.TabStop = false;
            this.caption3.Text = "||1周期あたりの指令点数||";
            // 
            // panel2
            // 
            this.panel2.AutoSize = true;
            this.panel2.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink;
            this.panel2.Controls.Add(this.dgvParamGuide);
            this.panel2.Dock = System.Windows.Forms.DockStyle.Top;
            this.panel2.Location = new System.Drawing.Point(0, 148);
            this.panel2.Name = "panel2";
            this.panel2.Padding = new System.Windows.Forms.Padding(5);
            this.panel2.Size = new System.Drawing.Size(784, 293);
            this.panel2.TabIndex = 24;
            // 
            // dgvParamGuide
            // 
            this.dgvParamGuide.AllowUserToAddRows = false;
            this.dgvParamGuide.AllowUserToDeleteRows = false;
            this.dgvParamGuide.AllowUserToResizeColumns = false;
            this.dgvParamGuide.AllowUserToResizeRows = false;
            this.dgvParamGuide.BorderColor = System.Drawing.SystemColors.ControlDarkDark;
            this.dgvParamGuide.BorderStyle = System.Windows.Forms.BorderStyle.None;
            this.dgvParamGuide.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.Disable;
            dataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter;
            dataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control;
            dataGridViewCellStyle1.Font = new System.Drawing.Font("MS UI Gothic", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            dataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText;
            dataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight;
            dataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText;
            dataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.True;
            this.dgvParamGuide.ColumnHeadersDefaultCellStyle = dataGridViewCellStyle1;
            this.dgvParamGuide.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize;
            this.dgvParamGuide.Columns.AddRange(new System.Windows.Forms.DataGridViewColumn[] {
            this.colTargetAxisRpm,
            this.colFreqMag,
            this.clmAmpMulti});
            dataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft;
            dataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window;
            dataGridViewCellStyle2.Font = new System.Drawing.Font("MS UI Gothic", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            dataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText;
            dataGridViewCellStyle2.SelectionBackColor = System.Drawing.Color.Transparent;
            dataGridViewCellStyle2.SelectionForeColor = System.Drawing.Color.Transparent;
            dataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.False;
            this.dgvParamGuide.DefaultCellStyle = dataGridViewCellStyle2;
            this.dgvParamGuide.Dock = System.Windows.Forms.DockStyle.Top;
            this.dgvParamGuide.DoubleBuffered = true;
            this.dgvParamGuide.Font = new System.Drawing.Font("MS UI Gothic", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.dgvParamGuide.HideSelection = false;
            this.dgvParamGuide.Location = new System.Drawing.Point(5, 5);
            dataGridViewMouseOverCellStyle1.BackColor = System.Drawing.Color.Empty;
            dataGridViewMouseOverCellStyle1.ColumnFrozenIgnore = false;
            dataGridViewMouseOverCellStyle1.ForeColor = System.Drawing.Color.Empty;
            dataGridViewMouseOverCellStyle1.RowFrozenIgnore = true;
            dataGridViewMouseOverCellStyle1.SelectionBackColor = System.Drawing.Color.Empty;
            dataGridViewMouseOverCellStyle1.SelectionForeColor = System.Drawing.Color.Empty;
            dataGridViewMouseOverCellStyle1.Target = Ralvero.Common.UI.DataGridViewMouseOverCellStyleTarget.None;
            this.dgvParamGuide.MouseOverCellStyle = dataGridViewMouseOverCellStyle1;
            this.dgvParamGuide.MultiSelect = false;
            this.dgvParamGuide.Name = "dgvParamGuide";
            this.dgvParamGuide.ReadOnly = true;
            this.dgvParamGuide.ReadOnlyCellSkip = false;
            this.dgvParamGuide.RowHeadersVisible = false;
            dataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter;
            this.dgvParamGuide.RowsDefaultCellStyle = dataGridViewCellStyle3;
            this.dgvParamGuide.RowTemplate.DefaultCellStyle.WrapMode = System.Windows.Forms.DataGridViewTriState.True;
            this.dgvParamGuide.RowTemplate.Height = 30;
            this.dgvParamGuide.ScrollBars = System.Windows.Forms.ScrollBars.Vertical;
            this.dgvParamGuide.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect;
            this.dgvParamGuide.ShowCellErrors = false;
            this.dgvParamGuide.ShowEditingIcon = false;
            this.dgvParamGuide.ShowRowErrors = false;
            this.dgvParamGuide.Size = new System.Drawing.Size(774, 283);
            dataGridViewSortOption1.ValueEmptyIsLast = false;
            this.dgvParamGuide.SortOption = dataGridViewSortOption1;
            this.dgvParamGuide.TabIndex = 20;
            this.dgvParamGuide.UseEditMenu = false;
            this.dgvParamGuide.VisualStyle = Ralvero.VALVARIO.KMLib.Controls.DataGridViewVisualStyle.Use_All;
            // 
            // label34
            // 
            this.label34.Dock = System.Windows.Forms.DockStyle.Top;
            this.label34.Location = new System.Drawing.Point(0, 108);
            this.label34.Name = "label34";
            this.label34.Padding = new System.Windows.Forms.Padding(5, 0, 0, 0);
            this.label34.Size = new System.Drawing.Size(784, 40);
            this.label34.TabIndex = 17;
            this.label34.Text = "||対象の主軸回転数によって、下記の表から決定してください。||";
            this.label34.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // caption2
            // 
            this.caption2.CaptionBackColor = System.Drawing.Color.Empty;
            this.caption2.Dock = System.Windows.Forms.DockStyle.Top;
            this.caption2.Location = new System.Drawing.Point(0, 79);
            this.caption2.Name = "caption2";
            this.caption2.Size = new System.Drawing.Size(784, 29);
            this.caption2.Style = Ralvero.Common.UI.CaptionStyle.Small_Title;
            this.caption2.TabIndex = 22;
            this.caption2.TabStop = false;
            this.caption2.Text = "||周波数倍率||";
            // 
            // label35
            // 
            this.label35.Dock = System.Windows.Forms.DockStyle.Top;
            this.label35.Location = new System.Drawing.Point(0, 29);
            this.label35.Name = "label35";
            this.label35.Padding = new System.Windows.Forms.Padding(5, 0, 0, 0);
            this.label35.Size = new System.Drawing.Size(784, 50);
            this.label35.TabIndex = 18;
            this.label35.Text = "||「0.8」で設定して削ったときに、切屑が分断されなければ値を 0.2 ずつ大きくしてください。||";
            this.label35.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // caption1
            // 
            this.caption1.CaptionBackColor = System.Drawing.Color.Empty;
            this.caption1.Dock = System.Windows.Forms.DockStyle.Top;
            this.caption1.Location = new System.Drawing.Point(0, 0);
            this.caption1.Name = "caption1";
            this.caption1.Size = new System.Drawing.Size(784, 29);
            this.caption1.Style = Ralvero.Common.UI.CaptionStyle.Small_Title;
            this.caption1.TabIndex = 21;
            this.caption1.TabStop = false;
            this.caption1.Text = "||振幅倍率||";
            // 
            // colTargetAxisRpm
            // 
            this.colTargetAxisRpm.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill;
            this.colTargetAxisRpm.FillWeight = 70F;
            this.colTargetAxisRpm.HeaderText = "||対象工程の主軸回転数[rpm]||";
            this.colTargetAxisRpm.Name = "colTargetAxisRpm";
            this.colTargetAxisRpm.ReadOnly = true;
            this.colTargetAxisRpm.Resizable = System.Windows.Forms.DataGridViewTriState.False;
            this.colTargetAxisRpm.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable;
            // 
            // colFreqMag
            // 
            this.colFreqMag.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill;
            this.colFreqMag.HeaderText = "||周波数倍率||";
            this.colFreqMag.Name = "colFreqMag";
            this.colFreqMag.ReadOnly = true;
            this.colFreqMag.Resizable = System.Windows.Forms.DataGridViewTriState.False;
            this.colFreqMag.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable;
            // 
            // clmAmpMulti
            // 
            this.clmAmpMulti.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill;
            this.clmAmpMulti.FillWeight = 50F;
            this.clmAmpMulti.HeaderText = "||振幅倍率初期値の目安||";
            this.clmAmpMulti.Name = "clmAmpMulti";
            this.clmAmpMulti.ReadOnly = true;
            // 
            // CondParamGuideForm
            // 
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None;
            this.AutoSize = true;
            this.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink;
            this.ClientSize = new System.Drawing.Size(784, 592);
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Sizable;
            this.MinimumSize = new System.Drawing.Size(800, 0);
            this.Name = "CondParamGuideForm";
            this.Text = "||パラメータ目安||";
            this.TopMost = true;
            this.Load += new System.EventHandler(this.CondParamGuideForm_Load);
            this.pnlMenu.ResumeLayout(false);
            this.pnlMain.ResumeLayout(false);
            this.pnlMain.PerformLayout();
            this.panel1.ResumeLayout(false);
            this.panel1.PerformLayout();
            this.panel2.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.dgvParamGuide)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();

        }
        #endregion

        private Ralvero.VALVARIO.KMLib.Controls.KmButton btnClose;
        private System.Windows.Forms.Panel panel1;
        private System.Windows.Forms.Label label36;
        private Ralvero.VALVARIO.KMLib.Controls.KmDataGridView dgvParamGuide;
        private System.Windows.Forms.Label label34;
        private System.Windows.Forms.Label label35;
        private Ralvero.Common.UI.Caption caption3;
        private Ralvero.Common.UI.Caption caption2;
        private Ralvero.Common.UI.Caption caption1;
        private System.Windows.Forms.Panel panel2;
        private System.Windows.Forms.DataGridViewTextBoxColumn colTargetAxisRpm;
        private System.Windows.Forms.DataGridViewTextBoxColumn colFreqMag;
        private System.Windows.Forms.DataGridViewTextBoxColumn clmAmpMulti;
    }
}
