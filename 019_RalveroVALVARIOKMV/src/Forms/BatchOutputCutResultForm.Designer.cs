namespace Ralvero.VALVARIO.KMV.Forms
{
    partial class BatchOutputCutResultForm
    {
        /// <summary>
        /// 必要なデザイナー変数です。
        /// </summary>
        private System.ComponentModel.IContainer components = null;

		private Ralvero.VALVARIO.KMLib.Controls.KmButton btnOk;
		private Ralvero.VALVARIO.KMLib.Controls.KmButton btnCancel;
		private System.Windows.Forms.Panel panel3;
		private Ralvero.Common.UI.LinerPanel lpOuuputSpan;
		private Ralvero.Common.UI.NumericBox numOutputSpan;
		private System.Windows.Forms.Label label1;
		private System.Windows.Forms.Label label2;
		private Ralvero.Common.UI.LinerPanel linerPanel1;
		private Ralvero.VALVARIO.KMLib.Controls.KmButton btnOutputPath;
		private System.Windows.Forms.TextBox txtOutputFolder;
		private System.Windows.Forms.Label label14;
		private System.Windows.Forms.Label label15;
		private Ralvero.Common.UI.LinerPanel pnlDate;
		private System.Windows.Forms.Label label3;
		private System.Windows.Forms.Label label4;
		private Ralvero.Common.UI.LinerPanel pnlTime;
		private System.Windows.Forms.Label label5;
		private System.Windows.Forms.Label label6;
		private System.Windows.Forms.DateTimePicker dtpEndDate;
		private System.Windows.Forms.Label label7;
		private System.Windows.Forms.DateTimePicker dtpBeginDate;
		private System.Windows.Forms.DateTimePicker dtpEndTime;
		private System.Windows.Forms.Label label9;
		private System.Windows.Forms.DateTimePicker dtpBeginTime;
		private Ralvero.Common.UI.Editor editor;

		/// <summary>
		/// 使用中のすべてのリソースをクリーンアップします。
		/// </summary>
		/// <param name="disposing">マネージ リソースが破棄される場合 true、破棄されない場合は false です。</param>
		protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        #region コンポーネント デザイナーで生成されたコード

        /// <summary>
        /// デザイナー サポートに必要なメソッドです。このメソッドの内容を
        /// コード エディターで変更しないでください。
        /// </summary>
        private void InitializeComponent()
        {
			this.components = new System.ComponentModel.Container();
			System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(BatchOutputCutResultForm));
			this.btnOk = new Ralvero.VALVARIO.KMLib.Controls.KmButton();
			this.btnCancel = new Ralvero.VALVARIO.KMLib.Controls.KmButton();
			this.panel3 = new System.Windows.Forms.Panel();
			this.pnlTime = new Ralvero.Common.UI.LinerPanel();
			this.dtpEndTime = new System.Windows.Forms.DateTimePicker();
			this.label9 = new System.Windows.Forms.Label();
			this.dtpBeginTime = new System.Windows.Forms.DateTimePicker();
			this.label5 = new System.Windows.Forms.Label();
			this.label6 = new System.Windows.Forms.Label();
			this.pnlDate = new Ralvero.Common.UI.LinerPanel();
			this.dtpEndDate = new System.Windows.Forms.DateTimePicker();
			this.label7 = new System.Windows.Forms.Label();
			this.dtpBeginDate = new System.Windows.Forms.DateTimePicker();
			this.label3 = new System.Windows.Forms.Label();
			this.label4 = new System.Windows.Forms.Label();
			this.lpOuuputSpan = new Ralvero.Common.UI.LinerPanel();
			this.numOutputSpan = new Ralvero.Common.UI.NumericBox();
			this.label1 = new System.Windows.Forms.Label();
			this.label2 = new System.Windows.Forms.Label();
			this.linerPanel1 = new Ralvero.Common.UI.LinerPanel();
			this.btnOutputPath = new Ralvero.VALVARIO.KMLib.Controls.KmButton();
			this.txtOutputFolder = new System.Windows.Forms.TextBox();
			this.label14 = new System.Windows.Forms.Label();
			this.label15 = new System.Windows.Forms.Label();
			this.editor = new Ralvero.Common.UI.Editor(this.components);
			this.pnlMenu.SuspendLayout();
			this.pnlMain.SuspendLayout();
			this.panel3.SuspendLayout();
			this.pnlTime.SuspendLayout();
			this.pnlDate.SuspendLayout();
			this.lpOuuputSpan.SuspendLayout();
			this.linerPanel1.SuspendLayout();
			this.SuspendLayout();
			// 
			// pnlMenu
			// 
			this.pnlMenu.Controls.Add(this.btnOk);
			this.pnlMenu.Controls.Add(this.btnCancel);
			this.pnlMenu.Location = new System.Drawing.Point(0, 209);
			this.pnlMenu.Size = new System.Drawing.Size(734, 40);
			// 
			// pnlMain
			// 
			this.pnlMain.AutoSize = true;
			this.pnlMain.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink;
			this.pnlMain.Controls.Add(this.panel3);
			this.pnlMain.Dock = System.Windows.Forms.DockStyle.Top;
			this.pnlMain.Size = new System.Drawing.Size(734, 172);
			// 
			// btnOk
			// 
			this.btnOk.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("btnOk.BackgroundImage")));
			this.btnOk.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch;
			this.btnOk.BackgroundSize = 0;
			this.btnOk.DisabledImage = null;
			this.btnOk.Dock = System.Windows.Forms.DockStyle.Right;
			this.btnOk.EnabledImage = null;
			this.btnOk.FillColor = System.Drawing.Color.Transparent;
			this.btnOk.FillColor2 = System.Drawing.Color.Transparent;
			this.btnOk.Image = global::Ralvero.VALVARIO.KMV.Properties.Resources.Ok15;
			this.btnOk.ImageAlign = System.Drawing.ContentAlignment.MiddleRight;
			this.btnOk.Location = new System.Drawing.Point(452, 2);
			this.btnOk.Name = "btnOk";
			this.btnOk.Size = new System.Drawing.Size(140, 36);
			this.btnOk.Style = Ralvero.Common.UI.ButtonStyle.Standard;
			this.btnOk.TabIndex = 0;
			this.btnOk.Text = "||出力||";
			this.btnOk.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText;
			this.btnOk.UseVisualStyleBackColor = true;
			this.btnOk.Click += new System.EventHandler(this.btnOk_Click);
			// 
			// btnCancel
			// 
			this.btnCancel.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("btnCancel.BackgroundImage")));
			this.btnCancel.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch;
			this.btnCancel.BackgroundSize = 0;
			this.btnCancel.DisabledImage = null;
			this.btnCancel.Dock = System.Windows.Forms.DockStyle.Right;
			this.btnCancel.EnabledImage = null;
			this.btnCancel.FillColor = System.Drawing.Color.Transparent;
			this.btnCancel.FillColor2 = System.Drawing.Color.Transparent;
			this.btnCancel.Image = global::Ralvero.VALVARIO.KMV.Properties.Resources.Cancel15;
			this.btnCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleRight;
			this.btnCancel.Location = new System.Drawing.Point(592, 2);
			this.btnCancel.Name = "btnCancel";
			this.btnCancel.Size = new System.Drawing.Size(140, 36);
			this.btnCancel.Style = Ralvero.Common.UI.ButtonStyle.Standard;
			this.btnCancel.TabIndex = 1;
			this.btnCancel.Text = "||キャンセル||";
			this.btnCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText;
			this.btnCancel.UseVisualStyleBackColor = true;
			this.btnCancel.Click += new System.EventHandler(this.btnCancel_Click);
			// 
			// panel3
			// 
			this.panel3.AutoSize = true;
			this.panel3.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink;
			this.panel3.Controls.Add(this.pnlTime);
			this.panel3.Controls.Add(this.pnlDate);
			this.panel3.Controls.Add(this.lpOuuputSpan);
			this.panel3.Controls.Add(this.linerPanel1);
			this.panel3.Dock = System.Windows.Forms.DockStyle.Top;
			this.panel3.Location = new System.Drawing.Point(0, 0);
			this.panel3.Name = "panel3";
			this.panel3.Padding = new System.Windows.Forms.Padding(6);
			this.panel3.Size = new System.Drawing.Size(734, 172);
			this.panel3.TabIndex = 7;
			// 
			// pnlTime
			// 
			this.pnlTime.Controls.Add(this.dtpEndTime);
			this.pnlTime.Controls.Add(this.label9);
			this.pnlTime.Controls.Add(this.dtpBeginTime);
			this.pnlTime.Controls.Add(this.label5);
			this.pnlTime.Controls.Add(this.label6);
			this.pnlTime.Dock = System.Windows.Forms.DockStyle.Top;
			this.pnlTime.Location = new System.Drawing.Point(6, 126);
			this.pnlTime.Name = "pnlTime";
			this.pnlTime.Padding = new System.Windows.Forms.Padding(1);
			this.pnlTime.Size = new System.Drawing.Size(722, 40);
			this.pnlTime.TabIndex = 71;
			this.pnlTime.UnderlineColor = System.Drawing.SystemColors.ControlDark;
			this.pnlTime.UnderlineVisible = false;
			// 
			// dtpEndTime
			// 
			this.dtpEndTime.CustomFormat = "HH:mm";
			this.dtpEndTime.Format = System.Windows.Forms.DateTimePickerFormat.Custom;
			this.pnlTime.SetHorizontalDock(this.dtpEndTime, Ralvero.Common.UI.LinerPanelHorizontalDock.Left);
			this.dtpEndTime.Location = new System.Drawing.Point(461, 9);
			this.dtpEndTime.Name = "dtpEndTime";
			this.dtpEndTime.ShowUpDown = true;
			this.dtpEndTime.Size = new System.Drawing.Size(80, 23);
			this.dtpEndTime.TabIndex = 39;
			this.pnlTime.SetVerticalDock(this.dtpEndTime, Ralvero.Common.UI.LinerPanelVerticalDock.Center);
			this.dtpEndTime.Validated += new System.EventHandler(this.ctl_Change);
			// 
			// label9
			// 
			this.pnlTime.SetHorizontalDock(this.label9, Ralvero.Common.UI.LinerPanelHorizontalDock.Left);
			this.label9.Location = new System.Drawing.Point(431, 7);
			this.label9.Name = "label9";
			this.label9.Size = new System.Drawing.Size(30, 26);
			this.label9.TabIndex = 38;
			this.label9.Text = "||～||";
			this.label9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
			this.pnlTime.SetVerticalDock(this.label9, Ralvero.Common.UI.LinerPanelVerticalDock.Center);
			// 
			// dtpBeginTime
			// 
			this.dtpBeginTime.CustomFormat = "HH:mm";
			this.dtpBeginTime.Format = System.Windows.Forms.DateTimePickerFormat.Custom;
			this.pnlTime.SetHorizontalDock(this.dtpBeginTime, Ralvero.Common.UI.LinerPanelHorizontalDock.Left);
			this.dtpBeginTime.Location = new System.Drawing.Point(351, 9);
			this.dtpBeginTime.Name = "dtpBeginTime";
			this.dtpBeginTime.ShowUpDown = true;
			this.dtpBeginTime.Size = new System.Drawing.Size(80, 23);
			this.dtpBeginTime.TabIndex = 37;
			this.pnlTime.SetVerticalDock(this.dtpBeginTime, Ralvero.Common.UI.LinerPanelVerticalDock.Center);
			this.dtpBeginTime.Validated += new System.EventHandler(this.ctl_Change);
			// 
			// label5
			// 
			this.pnlTime.SetHorizontalDock(this.label5, Ralvero.Common.UI.LinerPanelHorizontalDock.Left);
			this.label5.Location = new System.Drawing.Point(341, 1);
			this.label5.Name = "label5";
			this.label5.Size = new System.Drawing.Size(10, 38);
			this.label5.TabIndex = 29;
			this.label5.Text = "　";
			this.label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
			this.pnlTime.SetVerticalDock(this.label5, Ralvero.Common.UI.LinerPanelVerticalDock.Top);
			// 
			// label6
			// 
			this.pnlTime.SetHorizontalDock(this.label6, Ralvero.Common.UI.LinerPanelHorizontalDock.Left);
			this.label6.Location = new System.Drawing.Point(1, 1);
			this.label6.Name = "label6";
			this.label6.Size = new System.Drawing.Size(340, 38);
			this.label6.TabIndex = 36;
			this.label6.Text = "||時間帯||";
			this.label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
			this.pnlTime.SetVerticalDock(this.label6, Ralvero.Common.UI.LinerPanelVerticalDock.Top);
			// 
			// pnlDate
			// 
			this.pnlDate.Controls.Add(this.dtpEndDate);
			this.pnlDate.Controls.Add(this.label7);
			this.pnlDate.Controls.Add(this.dtpBeginDate);
			this.pnlDate.Controls.Add(this.label3);
			this.pnlDate.Controls.Add(this.label4);
			this.pnlDate.Dock = System.Windows.Forms.DockStyle.Top;
			this.pnlDate.Location = new System.Drawing.Point(6, 86);
			this.pnlDate.Name = "pnlDate";
			this.pnlDate.Padding = new System.Windows.Forms.Padding(1);
			this.pnlDate.Size = new System.Drawing.Size(722, 40);
			this.pnlDate.TabIndex = 70;
			this.pnlDate.UnderlineColor = System.Drawing.SystemColors.ControlDark;
			this.pnlDate.UnderlineVisible = false;
			// 
			// dtpEndDate
			// 
			this.dtpEndDate.Format = System.Windows.Forms.DateTimePickerFormat.Short;
			this.pnlDate.SetHorizontalDock(this.dtpEndDate, Ralvero.Common.UI.LinerPanelHorizontalDock.Left);
			this.dtpEndDate.Location = new System.Drawing.Point(522, 9);
			this.dtpEndDate.Name = "dtpEndDate";
			this.dtpEndDate.Size = new System.Drawing.Size(141, 23);
			this.dtpEndDate.TabIndex = 39;
			this.pnlDate.SetVerticalDock(this.dtpEndDate, Ralvero.Common.UI.LinerPanelVerticalDock.Center);
			this.dtpEndDate.Validated += new System.EventHandler(this.ctl_Change);
			// 
			// label7
			// 
			this.pnlDate.SetHorizontalDock(this.label7, Ralvero.Common.UI.LinerPanelHorizontalDock.Left);
			this.label7.Location = new System.Drawing.Point(492, 7);
			this.label7.Name = "label7";
			this.label7.Size = new System.Drawing.Size(30, 26);
			this.label7.TabIndex = 38;
			this.label7.Text = "||～||";
			this.label7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
			this.pnlDate.SetVerticalDock(this.label7, Ralvero.Common.UI.LinerPanelVerticalDock.Center);
			// 
			// dtpBeginDate
			// 
			this.dtpBeginDate.Format = System.Windows.Forms.DateTimePickerFormat.Short;
			this.pnlDate.SetHorizontalDock(this.dtpBeginDate, Ralvero.Common.UI.LinerPanelHorizontalDock.Left);
			this.dtpBeginDate.Location = new System.Drawing.Point(351, 9);
			this.dtpBeginDate.Name = "dtpBeginDate";
			this.dtpBeginDate.Size = new System.Drawing.Size(141, 23);
			this.dtpBeginDate.TabIndex = 37;
			this.pnlDate.SetVerticalDock(this.dtpBeginDate, Ralvero.Common.UI.LinerPanelVerticalDock.Center);
			this.dtpBeginDate.Validated += new System.EventHandler(this.ctl_Change);
			// 
			// label3
			// 
			this.pnlDate.SetHorizontalDock(this.label3, Ralvero.Common.UI.LinerPanelHorizontalDock.Left);
			this.label3.Location = new System.Drawing.Point(341, 1);
			this.label3.Name = "label3";
			this.label3.Size = new System.Drawing.Size(10, 38);
			this.label3.TabIndex = 29;
			this.label3.Text = "　";
			this.label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
			this.pnlDate.SetVerticalDock(this.label3, Ralvero.Common.UI.LinerPanelVerticalDock.Top);
			// 
			// label4
			// 
			this.pnlDate.SetHorizontalDock(this.label4, Ralvero.Common.UI.LinerPanelHorizontalDock.Left);
			this.label4.Location = new System.Drawing.Point(1, 1);
			this.label4.Name = "label4";
			this.label4.Size = new System.Drawing.Size(340, 38);
			this.label4.TabIndex = 36;
			this.label4.Text = "||期間||";
			this.label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
			this.pnlDate.SetVerticalDock(this.label4, Ralvero.Common.UI.LinerPanelVerticalDock.Top);
			// 
			// lpOuuputSpan
			// 
			this.lpOuuputSpan.Controls.Add(this.numOutputSpan);
			this.lpOuuputSpan.Controls.Add(this.label1);
			this.lpOuuputSpan.Controls.Add(this.label2);
			this.lpOuuputSpan.Dock = System.Windows.Forms.DockStyle.Top;
			this.lpOuuputSpan.Location = new System.Drawing.Point(6, 46);
			this.lpOuuputSpan.Name = "lpOuuputSpan";
			this.lpOuuputSpan.Padding = new System.Windows.Forms.Padding(1);
			this.lpOuuputSpan.Size = new System.Drawing.Size(722, 40);
			this.lpOuuputSpan.TabIndex = 69;
			this.lpOuuputSpan.UnderlineColor = System.Drawing.SystemColors.ControlDark;
			this.lpOuuputSpan.UnderlineVisible = false;
			// 
			// numOutputSpan
			// 
			this.numOutputSpan.CanInputText = false;
			this.lpOuuputSpan.SetHorizontalDock(this.numOutputSpan, Ralvero.Common.UI.LinerPanelHorizontalDock.Left);
			this.numOutputSpan.Location = new System.Drawing.Point(351, 9);
			this.numOutputSpan.Name = "numOutputSpan";
			this.numOutputSpan.RangeLabel = null;
			this.numOutputSpan.Size = new System.Drawing.Size(103, 23);
			this.numOutputSpan.TabIndex = 1;
			this.numOutputSpan.Text = "1";
			this.numOutputSpan.Value = new decimal(new int[] {
            1,
            0,
            0,
            0});
			this.lpOuuputSpan.SetVerticalDock(this.numOutputSpan, Ralvero.Common.UI.LinerPanelVerticalDock.Center);
			this.numOutputSpan.Validated += new System.EventHandler(this.ctl_Change);
			// 
			// label1
			// 
			this.lpOuuputSpan.SetHorizontalDock(this.label1, Ralvero.Common.UI.LinerPanelHorizontalDock.Left);
			this.label1.Location = new System.Drawing.Point(341, 1);
			this.label1.Name = "label1";
			this.label1.Size = new System.Drawing.Size(10, 38);
			this.label1.TabIndex = 29;
			this.label1.Text = "　";
			this.label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
			this.lpOuuputSpan.SetVerticalDock(this.label1, Ralvero.Common.UI.LinerPanelVerticalDock.Top);
			// 
			// label2
			// 
			this.lpOuuputSpan.SetHorizontalDock(this.label2, Ralvero.Common.UI.LinerPanelHorizontalDock.Left);
			this.label2.Location = new System.Drawing.Point(1, 1);
			this.label2.Name = "label2";
			this.label2.Size = new System.Drawing.Size(340, 38);
			this.label2.TabIndex = 36;
			this.label2.Text = "||測定データ出力間隔[sec]||";
			this.label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
			this.lpOuuputSpan.SetVerticalDock(this.label2, Ralvero.Common.UI.LinerPanelVerticalDock.Top);
			// 
			// linerPanel1
			// 
			this.linerPanel1.Controls.Add(this.btnOutputPath);
			this.linerPanel1.Controls.Add(this.txtOutputFolder);
			this.linerPanel1.Controls.Add(this.label14);
			this.linerPanel1.Controls.Add(this.label15);
			this.linerPanel1.Dock = System.Windows.Forms.DockStyle.Top;
			this.linerPanel1.Location = new System.Drawing.Point(6, 6);
			this.linerPanel1.Name = "linerPanel1";
			this.linerPanel1.Padding = new System.Windows.Forms.Padding(1);
			this.linerPanel1.Size = new System.Drawing.Size(722, 40);
			this.linerPanel1.TabIndex = 67;
			this.linerPanel1.UnderlineColor = System.Drawing.SystemColors.ControlDark;
			this.linerPanel1.UnderlineVisible = false;
			// 
			// btnOutputPath
			// 
			this.btnOutputPath.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("btnOutputPath.BackgroundImage")));
			this.btnOutputPath.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch;
			this.btnOutputPath.BackgroundSize = 0;
			this.btnOutputPath.DisabledImage = null;
			this.btnOutputPath.EnabledImage = null;
			this.btnOutputPath.FillColor = System.Drawing.Color.Transparent;
			this.btnOutputPath.FillColor2 = System.Drawing.Color.Transparent;
			this.btnOutputPath.FlatAppearance.BorderSize = 0;
			this.btnOutputPath.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
			this.linerPanel1.SetHorizontalDock(this.btnOutputPath, Ralvero.Common.UI.LinerPanelHorizontalDock.Right);
			this.btnOutputPath.Image = global::Ralvero.VALVARIO.KMV.Properties.Resources.Folder;
			this.btnOutputPath.Location = new System.Drawing.Point(691, 5);
			this.btnOutputPath.Name = "btnOutputPath";
			this.btnOutputPath.Size = new System.Drawing.Size(30, 30);
			this.btnOutputPath.Style = Ralvero.Common.UI.ButtonStyle.Standard;
			this.btnOutputPath.TabIndex = 37;
			this.btnOutputPath.UseVisualStyleBackColor = true;
			this.linerPanel1.SetVerticalDock(this.btnOutputPath, Ralvero.Common.UI.LinerPanelVerticalDock.Center);
			this.btnOutputPath.Click += new System.EventHandler(this.btnOutputPath_Click);
			// 
			// txtOutputFolder
			// 
			this.linerPanel1.SetHorizontalDock(this.txtOutputFolder, Ralvero.Common.UI.LinerPanelHorizontalDock.Fill);
			this.txtOutputFolder.Location = new System.Drawing.Point(351, 9);
			this.txtOutputFolder.Name = "txtOutputFolder";
			this.txtOutputFolder.Size = new System.Drawing.Size(340, 23);
			this.txtOutputFolder.TabIndex = 0;
			this.linerPanel1.SetVerticalDock(this.txtOutputFolder, Ralvero.Common.UI.LinerPanelVerticalDock.Center);
			this.txtOutputFolder.Validated += new System.EventHandler(this.ctl_Change);
			// 
			// label14
			// 
			this.linerPanel1.SetHorizontalDock(this.label14, Ralvero.Common.UI.LinerPanelHorizontalDock.Left);
			this.label14.Location = new System.Drawing.Point(341, 1);
			this.label14.Name = "label14";
			this.label14.Size = new System.Drawing.Size(10, 38);
			this.label14.TabIndex = 29;
			this.label14.Text = "　";
			this.label14.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
			this.linerPanel1.SetVerticalDock(this.label14, Ralvero.Common.UI.LinerPanelVerticalDock.Top);
			// 
			// label15
			// 
			this.linerPanel1.SetHorizontalDock(this.label15, Ralvero.Common.UI.LinerPanelHorizontalDock.Left);
			this.label15.Location = new System.Drawing.Point(1, 1);
			this.label15.Name = "label15";
			this.label15.Size = new System.Drawing.Size(340, 38);
			this.label15.TabIndex = 36;
			this.label15.Text = "||出力フォルダ||";
			this.label15.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
			this.linerPanel1.SetVerticalDock(this.label15, Ralvero.Common.UI.LinerPanelVerticalDock.Top);
			// 
			// editor
			// 
			this.editor.ConfigToCtl += new System.EventHandler(this.Editor_ConfigToCtl);
			this.editor.CtlToConfig += new System.EventHandler(this.Editor_CtlToConfig);
			this.editor.Validate += new System.EventHandler(this.Editor_Validate);
			// 
			// BatchOutputCutResultForm
			// 
			this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None;
			this.AutoSize = true;
			this.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink;
			this.ClientSize = new System.Drawing.Size(734, 249);
			this.MinimumSize = new System.Drawing.Size(750, 0);
			this.Name = "BatchOutputCutResultForm";
			this.Text = "||加工データ一括出力設定||";
			this.Load += new System.EventHandler(this.BatchOutputCutResultForm_Load);
			this.pnlMenu.ResumeLayout(false);
			this.pnlMain.ResumeLayout(false);
			this.pnlMain.PerformLayout();
			this.panel3.ResumeLayout(false);
			this.pnlTime.ResumeLayout(false);
			this.pnlDate.ResumeLayout(false);
			this.lpOuuputSpan.ResumeLayout(false);
			this.lpOuuputSpan.PerformLayout();
			this.linerPanel1.ResumeLayout(false);
			this.linerPanel1.PerformLayout();
			this.ResumeLayout(false);
			this.PerformLayout();

        }

		#endregion

	}
}
