namespace Ralvero.VALVARIO.AbnormalDetectionAiPlugin
{
    partial class ResultForm
    {
        /// <summary>
        /// 必要なデザイナー変数です。
        /// </summary>
        private System.ComponentModel.IContainer components;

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
            this.components = new System.ComponentModel.Container();
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(ResultForm));
            this.checkablePanel3 = new Ralvero.VALVARIO.KMV.Controls.CheckablePanel();
            this.linerPanel7 = new Ralvero.Common.UI.LinerPanel();
            this.btnResult = new Ralvero.VALVARIO.KMLib.Controls.KmButton();
            this.lblResult = new System.Windows.Forms.Label();
            this.checkablePanel1 = new Ralvero.VALVARIO.KMV.Controls.CheckablePanel();
            this.lblInfo = new System.Windows.Forms.Label();
            this.tmrRefresh = new System.Windows.Forms.Timer(this.components);
            this.navigationFrame = new Ralvero.Common.UI.NavigationFrame();
            this.header = new PageHeader();
            this.linerPanel1 = new Ralvero.Common.UI.LinerPanel();
            this.outputShortcutFileCtrl = new Ralvero.VALVARIO.KMLib.Controls.OutputShortcutFileCtrl();
            this.pnlConfig.SuspendLayout();
            this.pnlMain.SuspendLayout();
            this.checkablePanel3.SuspendLayout();
            this.linerPanel7.SuspendLayout();
            this.checkablePanel1.SuspendLayout();
            this.linerPanel1.SuspendLayout();
            this.SuspendLayout();
            // 
            // pnlConfig
            // 
            this.pnlConfig.BackColor = System.Drawing.Color.Transparent;
            this.pnlConfig.Controls.Add(this.checkablePanel1);
            this.pnlConfig.Controls.Add(this.checkablePanel3);
            this.pnlConfig.Controls.Add(this.linerPanel1);
            this.pnlConfig.Location = new System.Drawing.Point(0, 0);
            this.pnlConfig.Size = new System.Drawing.Size(250, 754);
            // 
            // pnlMain
            // 
            this.pnlMain.Controls.Add(this.navigationFrame);
            this.pnlMain.Controls.Add(this.header);
            this.pnlMain.Location = new System.Drawing.Point(260, 0);
            this.pnlMain.Size = new System.Drawing.Size(953, 754);
            // 
            // pnlBottom
            // 
            this.pnlBottom.Location = new System.Drawing.Point(0, 754);
            this.pnlBottom.Size = new System.Drawing.Size(1213, 0);
            // 
            // checkablePanel3
            // 
            this.checkablePanel3.AutoSize = true;
            this.checkablePanel3.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink;
            this.checkablePanel3.Controls.Add(this.linerPanel7);
            this.checkablePanel3.Controls.Add(this.lblResult);
            this.checkablePanel3.Dock = System.Windows.Forms.DockStyle.Top;
            this.checkablePanel3.Font = new System.Drawing.Font("MS UI Gothic", 11.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.checkablePanel3.Location = new System.Drawing.Point(6, 36);
            this.checkablePanel3.Margin = new System.Windows.Forms.Padding(0);
            this.checkablePanel3.Name = "checkablePanel3";
            this.checkablePanel3.Padding = new System.Windows.Forms.Padding(10, 32, 0, 0);
            this.checkablePanel3.Size = new System.Drawing.Size(238, 81);
            this.checkablePanel3.TabIndex = 58;
            this.checkablePanel3.Text = "||結果||";
            this.checkablePanel3.TitleCheckBoxVisible = false;
            this.checkablePanel3.TitleChecked = true;
            // 
            // linerPanel7
            // 
            this.linerPanel7.Controls.Add(this.btnResult);
            this.linerPanel7.Dock = System.Windows.Forms.DockStyle.Top;
            this.linerPanel7.Header.FontSize = 0F;
            this.linerPanel7.Header.ForeColor = System.Drawing.SystemColors.ControlText;
            this.linerPanel7.Header.Padding = new System.Windows.Forms.Padding(0, 0, 4, 0);
            this.linerPanel7.Header.Text = "";
            this.linerPanel7.Header.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.linerPanel7.Header.Visible = false;
            this.linerPanel7.Header.Width = 150;
            this.linerPanel7.Location = new System.Drawing.Point(10, 47);
            this.linerPanel7.Name = "linerPanel7";
            this.linerPanel7.Padding = new System.Windows.Forms.Padding(10, 0, 0, 0);
            this.linerPanel7.Size = new System.Drawing.Size(228, 34);
            this.linerPanel7.TabIndex = 53;
            this.linerPanel7.UnderlineColor = System.Drawing.SystemColors.ControlDark;
            this.linerPanel7.UnderlineVisible = false;
            // 
            // btnResult
            // 
            this.btnResult.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("btnResult.BackgroundImage")));
            this.btnResult.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch;
            this.btnResult.BackgroundSize = 0;
            this.btnResult.DisabledImage = null;
            this.btnResult.EnabledImage = null;
            this.btnResult.FillColor = System.Drawing.Color.Transparent;
            this.btnResult.FillColor2 = System.Drawing.Color.Transparent;
            this.btnResult.FlatAppearance.BorderSize = 0;
            this.linerPanel7.SetHorizontalDock(this.btnResult, Ralvero.Common.UI.LinerPanelHorizontalDock.Right);
            this.btnResult.Location = new System.Drawing.Point(89, 2);
            this.btnResult.Name = "btnResult";
            this.btnResult.Size = new System.Drawing.Size(139, 30);
            this.btnResult.Style = Ralvero.Common.UI.ButtonStyle.Default;
            this.btnResult.TabIndex = 0;
            this.btnResult.Text = "||結果選択||";
            this.btnResult.UseVisualStyleBackColor = true;
            this.linerPanel7.SetVerticalDock(this.btnResult, Ralvero.Common.UI.LinerPanelVerticalDock.Bottom);
            this.btnResult.Click += new System.EventHandler(this.btnResult_Click);
            // 
            // lblResult
            // 
            this.lblResult.AutoSize = true;
            this.lblResult.Dock = System.Windows.Forms.DockStyle.Top;
            this.lblResult.Location = new System.Drawing.Point(10, 32);
            this.lblResult.Name = "lblResult";
            this.lblResult.Size = new System.Drawing.Size(31, 15);
            this.lblResult.TabIndex = 15;
            this.lblResult.Text = "***";
            this.lblResult.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // checkablePanel1
            // 
            this.checkablePanel1.AutoSize = true;
            this.checkablePanel1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink;
            this.checkablePanel1.Controls.Add(this.lblInfo);
            this.checkablePanel1.Dock = System.Windows.Forms.DockStyle.Top;
            this.checkablePanel1.Font = new System.Drawing.Font("MS UI Gothic", 11.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.checkablePanel1.Location = new System.Drawing.Point(6, 117);
            this.checkablePanel1.Margin = new System.Windows.Forms.Padding(0);
            this.checkablePanel1.Name = "checkablePanel1";
            this.checkablePanel1.Padding = new System.Windows.Forms.Padding(10, 32, 0, 0);
            this.checkablePanel1.Size = new System.Drawing.Size(238, 47);
            this.checkablePanel1.TabIndex = 59;
            this.checkablePanel1.Text = "||情報||";
            this.checkablePanel1.TitleCheckBoxVisible = false;
            this.checkablePanel1.TitleChecked = true;
            // 
            // lblInfo
            // 
            this.lblInfo.AutoSize = true;
            this.lblInfo.Dock = System.Windows.Forms.DockStyle.Top;
            this.lblInfo.Location = new System.Drawing.Point(10, 32);
            this.lblInfo.Name = "lblInfo";
            this.lblInfo.Size = new System.Drawing.Size(31, 15);
            this.lblInfo.TabIndex = 15;
            this.lblInfo.Text = "***";
            this.lblInfo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // tmrRefresh
            // 
            this.tmrRefresh.Enabled = true;
            this.tmrRefresh.Interval = 1000;
            this.tmrRefresh.Tick += new System.EventHandler(this.tmrRefresh_Tick);
            // 
            // navigationFrame
            // 
            this.navigationFrame.Dock = System.Windows.Forms.DockStyle.Fill;
            this.navigationFrame.Location = new System.Drawing.Point(0, 91);
            this.navigationFrame.Margin = new System.Windows.Forms.Padding(0);
            this.navigationFrame.Name = "navigationFrame";
            this.navigationFrame.Size = new System.Drawing.Size(953, 663);
            this.navigationFrame.TabIndex = 16;
            this.navigationFrame.Navigating += new System.EventHandler<Ralvero.Common.UI.NavigationFrame.NavigatingEventArgs>(this.navigationFrame_Navigating);
            // 
            // header
            // 
            this.header.AutoSize = true;
            this.header.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink;
            this.header.Dock = System.Windows.Forms.DockStyle.Top;
            this.header.Location = new System.Drawing.Point(0, 0);
            this.header.MinimumSize = new System.Drawing.Size(600, 0);
            this.header.Name = "header";
            this.header.Size = new System.Drawing.Size(953, 91);
            this.header.TabIndex = 15;
            // 
            // linerPanel1
            // 
            this.linerPanel1.Controls.Add(this.outputShortcutFileCtrl);
            this.linerPanel1.Dock = System.Windows.Forms.DockStyle.Top;
            this.linerPanel1.Header.FontSize = 0F;
            this.linerPanel1.Header.ForeColor = System.Drawing.SystemColors.ControlText;
            this.linerPanel1.Header.Padding = new System.Windows.Forms.Padding(0, 0, 4, 0);
            this.linerPanel1.Header.Text = "";
            this.linerPanel1.Header.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.linerPanel1.Header.Visible = false;
            this.linerPanel1.Header.Width = 150;
            this.linerPanel1.Location = new System.Drawing.Point(6, 6);
            this.linerPanel1.Name = "linerPanel1";
            this.linerPanel1.Padding = new System.Windows.Forms.Padding(10, 0, 0, 0);
            this.linerPanel1.Size = new System.Drawing.Size(238, 30);
            this.linerPanel1.TabIndex = 60;
            this.linerPanel1.UnderlineColor = System.Drawing.SystemColors.ControlDark;
            this.linerPanel1.UnderlineVisible = false;
            // 
            // outputShortcutFileCtrl
            // 
            this.outputShortcutFileCtrl.FlatButtonEnabled = false;
            this.linerPanel1.SetHorizontalDock(this.outputShortcutFileCtrl, Ralvero.Common.UI.LinerPanelHorizontalDock.Right);
            this.outputShortcutFileCtrl.Location = new System.Drawing.Point(38, 0);
            this.outputShortcutFileCtrl.Name = "outputShortcutFileCtrl";
            this.outputShortcutFileCtrl.Size = new System.Drawing.Size(200, 30);
            this.outputShortcutFileCtrl.TabIndex = 14;
            this.outputShortcutFileCtrl.TextVisible = true;
            this.linerPanel1.SetVerticalDock(this.outputShortcutFileCtrl, Ralvero.Common.UI.LinerPanelVerticalDock.Center);
            this.outputShortcutFileCtrl.OutputShortcut += new System.EventHandler(this.outputShortcutFileCtrl_OutputShortcut);
            // 
            // ResultForm
            // 
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None;
            this.ClientSize = new System.Drawing.Size(1213, 754);
            this.ConfigTitleVisible = false;
            this.ConfigToolPanelVisible = false;
            this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
            this.Name = "ResultForm";
            this.Text = "||異常検知AI結果||";
            this.ToolPanelVisible = false;
            this.Load += new System.EventHandler(this.ResultForm_Load);
            this.pnlConfig.ResumeLayout(false);
            this.pnlConfig.PerformLayout();
            this.pnlMain.ResumeLayout(false);
            this.pnlMain.PerformLayout();
            this.checkablePanel3.ResumeLayout(false);
            this.checkablePanel3.PerformLayout();
            this.linerPanel7.ResumeLayout(false);
            this.checkablePanel1.ResumeLayout(false);
            this.checkablePanel1.PerformLayout();
            this.linerPanel1.ResumeLayout(false);
            this.ResumeLayout(false);

        }

        #endregion
        private KMV.Controls.CheckablePanel checkablePanel3;
        private Common.UI.LinerPanel linerPanel7;
        private KMLib.Controls.KmButton btnResult;
        private System.Windows.Forms.Label lblResult;
        private KMV.Controls.CheckablePanel checkablePanel1;
        private System.Windows.Forms.Label lblInfo;
        private System.Windows.Forms.Timer tmrRefresh;
        private PageHeader header;
        private Common.UI.NavigationFrame navigationFrame;
        private Common.UI.LinerPanel linerPanel1;
        private KMLib.Controls.OutputShortcutFileCtrl outputShortcutFileCtrl;
    }
}
