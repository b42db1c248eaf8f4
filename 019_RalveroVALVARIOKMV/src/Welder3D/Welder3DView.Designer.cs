namespace Ralvero.VALVARIO.KMV.Welder3D
{
    partial class Welder3DView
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

        #region コンポーネント デザイナーで生成されたコード

        /// <summary> 
        /// デザイナー サポートに必要なメソッドです。このメソッドの内容を 
        /// コード エディターで変更しないでください。
        /// </summary>
        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(Welder3DView));
            this.blnCommEnable = new Ralvero.Common.UI.BoolBox();
            this.lblCommEnable = new System.Windows.Forms.Label();
            this.lpCommEnable = new Ralvero.Common.UI.LinerPanel();
            this.lblCommEnableSpace = new System.Windows.Forms.Label();
            this.lpAnimeSpeed = new Ralvero.Common.UI.LinerPanel();
            this.trcAnimeSpeedPer = new System.Windows.Forms.TrackBar();
            this.lblAnimeSpeedPerText = new System.Windows.Forms.Label();
            this.lblAnimeSpeedPer = new System.Windows.Forms.Label();
            this.lpAnimation = new Ralvero.Common.UI.LinerPanel();
            this.trcAnimation = new System.Windows.Forms.TrackBar();
            this.btnAnimation = new Ralvero.VALVARIO.KMLib.Controls.KmButton();
            this.lblAnimationSpace = new System.Windows.Forms.Label();
            this.lpTime = new Ralvero.Common.UI.LinerPanel();
            this.lblTime = new System.Windows.Forms.Label();
            this.lblTimeTitle = new System.Windows.Forms.Label();
            this.editor = new Ralvero.Common.UI.Editor(this.components);
            this.tmrRefresh = new System.Windows.Forms.Timer(this.components);
            this.pnlBridavelRun = new Ralvero.Common.UI.LinerPanel();
            this.btnBridavelRun = new Ralvero.VALVARIO.KMLib.Controls.KmButton();
            this.toolTip1 = new System.Windows.Forms.ToolTip(this.components);
            this.lpCommEnable.SuspendLayout();
            this.lpAnimeSpeed.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.trcAnimeSpeedPer)).BeginInit();
            this.lpAnimation.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.trcAnimation)).BeginInit();
            this.lpTime.SuspendLayout();
            this.pnlBridavelRun.SuspendLayout();
            this.SuspendLayout();
            // 
            // blnCommEnable
            // 
            this.blnCommEnable.FalseText = "||無||";
            this.lpCommEnable.SetHorizontalDock(this.blnCommEnable, Ralvero.Common.UI.LinerPanelHorizontalDock.Left);
            this.blnCommEnable.IsVertical = false;
            this.blnCommEnable.Location = new System.Drawing.Point(170, 0);
            this.blnCommEnable.Name = "blnCommEnable";
            this.blnCommEnable.ReversArrange = false;
            this.blnCommEnable.Size = new System.Drawing.Size(150, 30);
            this.blnCommEnable.Style = Ralvero.Common.UI.BoolBoxStyle.Mini;
            this.blnCommEnable.TabIndex = 2;
            this.blnCommEnable.TrueText = "||有||";
            this.blnCommEnable.Value = true;
            this.lpCommEnable.SetVerticalDock(this.blnCommEnable, Ralvero.Common.UI.LinerPanelVerticalDock.Fill);
            this.blnCommEnable.ValueChanged += new System.EventHandler(this.blnCommEnable_ValueChanged);
            // 
            // lblCommEnable
            // 
            this.lblCommEnable.Font = new System.Drawing.Font("MS UI Gothic", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.lpCommEnable.SetHorizontalDock(this.lblCommEnable, Ralvero.Common.UI.LinerPanelHorizontalDock.Left);
            this.lblCommEnable.Location = new System.Drawing.Point(0, 0);
            this.lblCommEnable.Name = "lblCommEnable";
            this.lblCommEnable.Size = new System.Drawing.Size(160, 30);
            this.lblCommEnable.TabIndex = 3;
            this.lblCommEnable.Text = "||通信有無||";
            this.lblCommEnable.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
            this.lpCommEnable.SetVerticalDock(this.lblCommEnable, Ralvero.Common.UI.LinerPanelVerticalDock.Fill);
            // 
            // lpCommEnable
            // 
            this.lpCommEnable.Controls.Add(this.blnCommEnable);
            this.lpCommEnable.Controls.Add(this.lblCommEnableSpace);
            this.lpCommEnable.Controls.Add(this.lblCommEnable);
            this.lpCommEnable.Dock = System.Windows.Forms.DockStyle.Top;
            this.lpCommEnable.Header.ForeColor = System.Drawing.SystemColors.ControlText;
            this.lpCommEnable.Header.Padding = new System.Windows.Forms.Padding(0, 0, 4, 0);
            this.lpCommEnable.Header.Text = "";
            this.lpCommEnable.Header.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.lpCommEnable.Header.Visible = false;
            this.lpCommEnable.Header.Width = 150;
            this.lpCommEnable.Location = new System.Drawing.Point(0, 34);
            this.lpCommEnable.Name = "lpCommEnable";
            this.lpCommEnable.Size = new System.Drawing.Size(599, 30);
            this.lpCommEnable.TabIndex = 8;
            this.lpCommEnable.UnderlineColor = System.Drawing.SystemColors.ControlDark;
            this.lpCommEnable.UnderlineVisible = false;
            // 
            // lblCommEnableSpace
            // 
            this.lpCommEnable.SetHorizontalDock(this.lblCommEnableSpace, Ralvero.Common.UI.LinerPanelHorizontalDock.Left);
            this.lblCommEnableSpace.Location = new System.Drawing.Point(160, 0);
            this.lblCommEnableSpace.Name = "lblCommEnableSpace";
            this.lblCommEnableSpace.Size = new System.Drawing.Size(10, 30);
            this.lblCommEnableSpace.TabIndex = 30;
            this.lblCommEnableSpace.Text = "　";
            this.lblCommEnableSpace.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            this.lpCommEnable.SetVerticalDock(this.lblCommEnableSpace, Ralvero.Common.UI.LinerPanelVerticalDock.Fill);
            // 
            // lpAnimeSpeed
            // 
            this.lpAnimeSpeed.Controls.Add(this.trcAnimeSpeedPer);
            this.lpAnimeSpeed.Controls.Add(this.lblAnimeSpeedPerText);
            this.lpAnimeSpeed.Controls.Add(this.lblAnimeSpeedPer);
            this.lpAnimeSpeed.Dock = System.Windows.Forms.DockStyle.Top;
            this.lpAnimeSpeed.Header.ForeColor = System.Drawing.SystemColors.ControlText;
            this.lpAnimeSpeed.Header.Padding = new System.Windows.Forms.Padding(0, 0, 4, 0);
            this.lpAnimeSpeed.Header.Text = "";
            this.lpAnimeSpeed.Header.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.lpAnimeSpeed.Header.Visible = false;
            this.lpAnimeSpeed.Header.Width = 150;
            this.lpAnimeSpeed.Location = new System.Drawing.Point(0, 144);
            this.lpAnimeSpeed.Name = "lpAnimeSpeed";
            this.lpAnimeSpeed.Padding = new System.Windows.Forms.Padding(1);
            this.lpAnimeSpeed.Size = new System.Drawing.Size(599, 40);
            this.lpAnimeSpeed.TabIndex = 9;
            this.lpAnimeSpeed.UnderlineColor = System.Drawing.SystemColors.ControlDark;
            this.lpAnimeSpeed.UnderlineVisible = false;
            // 
            // trcAnimeSpeedPer
            // 
            this.trcAnimeSpeedPer.AutoSize = false;
            this.lpAnimeSpeed.SetHorizontalDock(this.trcAnimeSpeedPer, Ralvero.Common.UI.LinerPanelHorizontalDock.Fill);
            this.trcAnimeSpeedPer.LargeChange = 100;
            this.trcAnimeSpeedPer.Location = new System.Drawing.Point(271, 6);
            this.trcAnimeSpeedPer.Name = "trcAnimeSpeedPer";
            this.trcAnimeSpeedPer.Size = new System.Drawing.Size(327, 28);
            this.trcAnimeSpeedPer.TabIndex = 41;
            this.trcAnimeSpeedPer.TickFrequency = 1000;
            this.lpAnimeSpeed.SetVerticalDock(this.trcAnimeSpeedPer, Ralvero.Common.UI.LinerPanelVerticalDock.Top);
            this.trcAnimeSpeedPer.Scroll += new System.EventHandler(this.ctrl_Change);
            // 
            // lblAnimeSpeedPerText
            // 
            this.lblAnimeSpeedPerText.Font = new System.Drawing.Font("MS UI Gothic", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.lpAnimeSpeed.SetHorizontalDock(this.lblAnimeSpeedPerText, Ralvero.Common.UI.LinerPanelHorizontalDock.Left);
            this.lblAnimeSpeedPerText.Location = new System.Drawing.Point(161, 1);
            this.lblAnimeSpeedPerText.Name = "lblAnimeSpeedPerText";
            this.lblAnimeSpeedPerText.Size = new System.Drawing.Size(110, 38);
            this.lblAnimeSpeedPerText.TabIndex = 40;
            this.lblAnimeSpeedPerText.Text = "***";
            this.lblAnimeSpeedPerText.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            this.lpAnimeSpeed.SetVerticalDock(this.lblAnimeSpeedPerText, Ralvero.Common.UI.LinerPanelVerticalDock.Fill);
            // 
            // lblAnimeSpeedPer
            // 
            this.lblAnimeSpeedPer.Font = new System.Drawing.Font("MS UI Gothic", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.lpAnimeSpeed.SetHorizontalDock(this.lblAnimeSpeedPer, Ralvero.Common.UI.LinerPanelHorizontalDock.Left);
            this.lblAnimeSpeedPer.Location = new System.Drawing.Point(1, 1);
            this.lblAnimeSpeedPer.Name = "lblAnimeSpeedPer";
            this.lblAnimeSpeedPer.Size = new System.Drawing.Size(160, 38);
            this.lblAnimeSpeedPer.TabIndex = 3;
            this.lblAnimeSpeedPer.Text = "||アニメーション速度設定||";
            this.lblAnimeSpeedPer.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
            this.lpAnimeSpeed.SetVerticalDock(this.lblAnimeSpeedPer, Ralvero.Common.UI.LinerPanelVerticalDock.Fill);
            // 
            // lpAnimation
            // 
            this.lpAnimation.Controls.Add(this.trcAnimation);
            this.lpAnimation.Controls.Add(this.btnAnimation);
            this.lpAnimation.Controls.Add(this.lblAnimationSpace);
            this.lpAnimation.Dock = System.Windows.Forms.DockStyle.Top;
            this.lpAnimation.Header.ForeColor = System.Drawing.SystemColors.ControlText;
            this.lpAnimation.Header.Padding = new System.Windows.Forms.Padding(0, 0, 4, 0);
            this.lpAnimation.Header.Text = "";
            this.lpAnimation.Header.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.lpAnimation.Header.Visible = false;
            this.lpAnimation.Header.Width = 150;
            this.lpAnimation.Location = new System.Drawing.Point(0, 64);
            this.lpAnimation.Name = "lpAnimation";
            this.lpAnimation.Size = new System.Drawing.Size(599, 40);
            this.lpAnimation.TabIndex = 10;
            this.lpAnimation.UnderlineColor = System.Drawing.SystemColors.ControlDark;
            this.lpAnimation.UnderlineVisible = false;
            // 
            // trcAnimation
            // 
            this.trcAnimation.AutoSize = false;
            this.lpAnimation.SetHorizontalDock(this.trcAnimation, Ralvero.Common.UI.LinerPanelHorizontalDock.Fill);
            this.trcAnimation.LargeChange = 1000;
            this.trcAnimation.Location = new System.Drawing.Point(46, 7);
            this.trcAnimation.Name = "trcAnimation";
            this.trcAnimation.Size = new System.Drawing.Size(553, 26);
            this.trcAnimation.TabIndex = 1;
            this.trcAnimation.TickFrequency = 100;
            this.lpAnimation.SetVerticalDock(this.trcAnimation, Ralvero.Common.UI.LinerPanelVerticalDock.Top);
            this.trcAnimation.Scroll += new System.EventHandler(this.trcAnimation_Scroll);
            // 
            // btnAnimation
            // 
            this.btnAnimation.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("btnAnimation.BackgroundImage")));
            this.btnAnimation.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch;
            this.btnAnimation.BackgroundSize = Ralvero.Common.UI.ButtonBackgroundSizes.None;
            this.btnAnimation.DisabledImage = null;
            this.btnAnimation.EnabledImage = null;
            this.btnAnimation.FillColor = System.Drawing.Color.Transparent;
            this.btnAnimation.FillColor2 = System.Drawing.Color.Transparent;
            this.btnAnimation.Font = new System.Drawing.Font("MS UI Gothic", 24F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.lpAnimation.SetHorizontalDock(this.btnAnimation, Ralvero.Common.UI.LinerPanelHorizontalDock.Left);
            this.btnAnimation.Location = new System.Drawing.Point(5, 0);
            this.btnAnimation.Name = "btnAnimation";
            this.btnAnimation.Size = new System.Drawing.Size(41, 40);
            this.btnAnimation.Style = Ralvero.Common.UI.ButtonStyle.Normal;
            this.btnAnimation.TabIndex = 0;
            this.btnAnimation.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
            this.btnAnimation.UseVisualStyleBackColor = true;
            this.lpAnimation.SetVerticalDock(this.btnAnimation, Ralvero.Common.UI.LinerPanelVerticalDock.Fill);
            this.btnAnimation.Click += new System.EventHandler(this.btnAnimation_Click);
            // 
            // lblAnimationSpace
            // 
            this.lpAnimation.SetHorizontalDock(this.lblAnimationSpace, Ralvero.Common.UI.LinerPanelHorizontalDock.Left);
            this.lblAnimationSpace.Location = new System.Drawing.Point(0, 0);
            this.lblAnimationSpace.Name = "lblAnimationSpace";
            this.lblAnimationSpace.Size = new System.Drawing.Size(5, 40);
            this.lblAnimationSpace.TabIndex = 31;
            this.lblAnimationSpace.Text = "　";
            this.lblAnimationSpace.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            this.lpAnimation.SetVerticalDock(this.lblAnimationSpace, Ralvero.Common.UI.LinerPanelVerticalDock.Fill);
            // 
            // lpTime
            // 
            this.lpTime.Controls.Add(this.lblTime);
            this.lpTime.Controls.Add(this.lblTimeTitle);
            this.lpTime.Dock = System.Windows.Forms.DockStyle.Top;
            this.lpTime.Header.ForeColor = System.Drawing.SystemColors.ControlText;
            this.lpTime.Header.Padding = new System.Windows.Forms.Padding(0, 0, 4, 0);
            this.lpTime.Header.Text = "";
            this.lpTime.Header.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.lpTime.Header.Visible = false;
            this.lpTime.Header.Width = 150;
            this.lpTime.Location = new System.Drawing.Point(0, 104);
            this.lpTime.Name = "lpTime";
            this.lpTime.Padding = new System.Windows.Forms.Padding(1);
            this.lpTime.Size = new System.Drawing.Size(599, 40);
            this.lpTime.TabIndex = 11;
            this.lpTime.UnderlineColor = System.Drawing.SystemColors.ControlDark;
            this.lpTime.UnderlineVisible = false;
            // 
            // lblTime
            // 
            this.lblTime.Font = new System.Drawing.Font("MS UI Gothic", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.lpTime.SetHorizontalDock(this.lblTime, Ralvero.Common.UI.LinerPanelHorizontalDock.Left);
            this.lblTime.Location = new System.Drawing.Point(161, 1);
            this.lblTime.Name = "lblTime";
            this.lblTime.Size = new System.Drawing.Size(110, 38);
            this.lblTime.TabIndex = 41;
            this.lblTime.Text = "***";
            this.lblTime.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            this.lpTime.SetVerticalDock(this.lblTime, Ralvero.Common.UI.LinerPanelVerticalDock.Fill);
            // 
            // lblTimeTitle
            // 
            this.lblTimeTitle.Font = new System.Drawing.Font("MS UI Gothic", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.lpTime.SetHorizontalDock(this.lblTimeTitle, Ralvero.Common.UI.LinerPanelHorizontalDock.Left);
            this.lblTimeTitle.Location = new System.Drawing.Point(1, 1);
            this.lblTimeTitle.Name = "lblTimeTitle";
            this.lblTimeTitle.Size = new System.Drawing.Size(160, 38);
            this.lblTimeTitle.TabIndex = 3;
            this.lblTimeTitle.Text = "||3D表示中の時刻||";
            this.lblTimeTitle.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
            this.lpTime.SetVerticalDock(this.lblTimeTitle, Ralvero.Common.UI.LinerPanelVerticalDock.Fill);
            // 
            // editor
            // 
            this.editor.ConfigToCtl += new System.EventHandler(this.editor_ConfigToCtl);
            this.editor.CtlToConfig += new System.EventHandler(this.editor_CtlToConfig);
            this.editor.Validate += new System.EventHandler(this.editor_Validate);
            // 
            // tmrRefresh
            // 
            this.tmrRefresh.Interval = 10;
            this.tmrRefresh.Tick += new System.EventHandler(this.tmrRefresh_Tick);
            // 
            // pnlBridavelRun
            // 
            this.pnlBridavelRun.Controls.Add(this.btnBridavelRun);
            this.pnlBridavelRun.Dock = System.Windows.Forms.DockStyle.Top;
            this.pnlBridavelRun.Header.ForeColor = System.Drawing.SystemColors.ControlText;
            this.pnlBridavelRun.Header.Padding = new System.Windows.Forms.Padding(0, 0, 4, 0);
            this.pnlBridavelRun.Header.Text = "";
            this.pnlBridavelRun.Header.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.pnlBridavelRun.Header.Visible = false;
            this.pnlBridavelRun.Header.Width = 150;
            this.pnlBridavelRun.Location = new System.Drawing.Point(0, 0);
            this.pnlBridavelRun.Name = "pnlBridavelRun";
            this.pnlBridavelRun.Size = new System.Drawing.Size(599, 34);
            this.pnlBridavelRun.TabIndex = 12;
            this.pnlBridavelRun.UnderlineColor = System.Drawing.SystemColors.ControlDark;
            this.pnlBridavelRun.UnderlineVisible = false;
            // 
            // btnBridavelRun
            // 
            this.btnBridavelRun.BackColor = System.Drawing.Color.Transparent;
            this.btnBridavelRun.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("btnBridavelRun.BackgroundImage")));
            this.btnBridavelRun.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch;
            this.btnBridavelRun.BackgroundSize = Ralvero.Common.UI.ButtonBackgroundSizes.None;
            this.btnBridavelRun.DisabledImage = null;
            this.btnBridavelRun.EnabledImage = null;
            this.btnBridavelRun.FillColor = System.Drawing.Color.Transparent;
            this.btnBridavelRun.FillColor2 = System.Drawing.Color.Transparent;
            this.btnBridavelRun.FlatAppearance.BorderSize = 0;
            this.btnBridavelRun.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
            this.pnlBridavelRun.SetHorizontalDock(this.btnBridavelRun, Ralvero.Common.UI.LinerPanelHorizontalDock.Left);
            this.btnBridavelRun.Image = ((System.Drawing.Image)(resources.GetObject("btnBridavelRun.Image")));
            this.btnBridavelRun.Location = new System.Drawing.Point(0, 0);
            this.btnBridavelRun.Name = "btnBridavelRun";
            this.btnBridavelRun.Size = new System.Drawing.Size(36, 34);
            this.btnBridavelRun.Style = Ralvero.Common.UI.ButtonStyle.Normal;
            this.btnBridavelRun.TabIndex = 33;
            this.toolTip1.SetToolTip(this.btnBridavelRun, "||Bridavel起動||");
            this.btnBridavelRun.UseVisualStyleBackColor = false;
            this.pnlBridavelRun.SetVerticalDock(this.btnBridavelRun, Ralvero.Common.UI.LinerPanelVerticalDock.Fill);
            this.btnBridavelRun.Click += new System.EventHandler(this.btnBridavelRun_Click);
            // 
            // Welder3DView
            // 
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None;
            this.Controls.Add(this.lpAnimeSpeed);
            this.Controls.Add(this.lpTime);
            this.Controls.Add(this.lpAnimation);
            this.Controls.Add(this.lpCommEnable);
            this.Controls.Add(this.pnlBridavelRun);
            this.Font = new System.Drawing.Font("MS UI Gothic", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.Name = "Welder3DView";
            this.Size = new System.Drawing.Size(599, 413);
            this.Load += new System.EventHandler(this.Welder3DView_Load);
            this.lpCommEnable.ResumeLayout(false);
            this.lpAnimeSpeed.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.trcAnimeSpeedPer)).EndInit();
            this.lpAnimation.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.trcAnimation)).EndInit();
            this.lpTime.ResumeLayout(false);
            this.pnlBridavelRun.ResumeLayout(false);
            this.ResumeLayout(false);

        }

        #endregion

        private Ralvero.Common.UI.BoolBox blnCommEnable;
        private Ralvero.Common.UI.LinerPanel lpCommEnable;
        private System.Windows.Forms.Label lblCommEnableSpace;
        private System.Windows.Forms.Label lblCommEnable;
        private Ralvero.Common.UI.LinerPanel lpAnimeSpeed;
        private System.Windows.Forms.Label lblAnimeSpeedPerText;
        private System.Windows.Forms.Label lblAnimeSpeedPer;
        private Ralvero.Common.UI.LinerPanel lpTime;
        private System.Windows.Forms.Label lblTimeTitle;
        private System.Windows.Forms.TrackBar trcAnimeSpeedPer;
        private Ralvero.Common.UI.LinerPanel lpAnimation;
        private System.Windows.Forms.TrackBar trcAnimation;
        private System.Windows.Forms.Label lblAnimationSpace;
        private Ralvero.VALVARIO.KMLib.Controls.KmButton btnAnimation;
        private Ralvero.Common.UI.Editor editor;
        private System.Windows.Forms.Timer tmrRefresh;
        private System.Windows.Forms.Label lblTime;
        private Ralvero.Common.UI.LinerPanel pnlBridavelRun;
        private Ralvero.VALVARIO.KMLib.Controls.KmButton btnBridavelRun;
        private System.Windows.Forms.ToolTip toolTip1;
    }
}
