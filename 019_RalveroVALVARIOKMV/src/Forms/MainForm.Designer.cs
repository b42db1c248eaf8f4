namespace Ralvero.VALVARIO.KMV.Forms
{
	partial class MainForm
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

		#region Windows Form Designer generated code

		private void InitializeComponent()
		{
			this.components = new System.ComponentModel.Container();
			System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(MainForm));
			this.pnlInfo = new System.Windows.Forms.Panel();
			this.pnlNewestVer = new System.Windows.Forms.Panel();
			this.pnlNewestVerInner = new Ralvero.Common.UI.LinerPanel();
			this.lblNewestVer = new System.Windows.Forms.Label();
			this.dataAcquisitionCtrl1 = new Ralvero.VALVARIO.KMLib.Controls.DataAcquisitionCtrl();
			this.panel2 = new Ralvero.Common.UI.LinerPanel();
			this.panel1 = new Ralvero.Common.UI.PanelEx();
			this.panelEx2 = new Ralvero.Common.UI.PanelEx();
			this.btnAiChat = new Ralvero.VALVARIO.KMLib.Controls.KmButton();
			this.btnHelp = new Ralvero.VALVARIO.KMLib.Controls.KmButton();
			this.panelEx1 = new Ralvero.Common.UI.PanelEx();
			this.lblNetworkState = new System.Windows.Forms.Label();
			this.picNetworkState = new System.Windows.Forms.PictureBox();
			this.panel4 = new System.Windows.Forms.Panel();
			this.tmrRefresh = new System.Windows.Forms.Timer(this.components);
			this.tab = new Ralvero.VALVARIO.KMLib.Controls.MdiTab();
			this.toolTip = new System.Windows.Forms.ToolTip(this.components);
			this.pnlAiChat = new System.Windows.Forms.Panel();
			this.aiChatSplitter = new Ralvero.VALVARIO.KMLib.Controls.KmSplitter();
			this.timer1 = new System.Windows.Forms.Timer(this.components);
			this.pnlInfo.SuspendLayout();
			this.pnlNewestVer.SuspendLayout();
			this.pnlNewestVerInner.SuspendLayout();
			this.panel2.SuspendLayout();
			((System.ComponentModel.ISupportInitialize)(this.picNetworkState)).BeginInit();
			this.SuspendLayout();
			// 
			// pnlInfo
			// 
			this.pnlInfo.AutoSize = true;
			this.pnlInfo.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink;
			this.pnlInfo.BackColor = System.Drawing.Color.Transparent;
			this.pnlInfo.Controls.Add(this.pnlNewestVer);
			this.pnlInfo.Controls.Add(this.dataAcquisitionCtrl1);
			this.pnlInfo.Controls.Add(this.panel2);
			this.pnlInfo.Controls.Add(this.lblNetworkState);
			this.pnlInfo.Controls.Add(this.picNetworkState);
			this.pnlInfo.Controls.Add(this.panel4);
			this.pnlInfo.Location = new System.Drawing.Point(274, 345);
			this.pnlInfo.MinimumSize = new System.Drawing.Size(0, 30);
			this.pnlInfo.Name = "pnlInfo";
			this.pnlInfo.Padding = new System.Windows.Forms.Padding(1);
			this.pnlInfo.Size = new System.Drawing.Size(386, 30);
			this.pnlInfo.TabIndex = 3;
			// 
			// pnlNewestVer
			// 
			this.pnlNewestVer.AutoSize = true;
			this.pnlNewestVer.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink;
			this.pnlNewestVer.Controls.Add(this.pnlNewestVerInner);
			this.pnlNewestVer.Dock = System.Windows.Forms.DockStyle.Right;
			this.pnlNewestVer.Location = new System.Drawing.Point(1, 1);
			this.pnlNewestVer.Name = "pnlNewestVer";
			this.pnlNewestVer.Padding = new System.Windows.Forms.Padding(2);
			this.pnlNewestVer.Size = new System.Drawing.Size(52, 28);
			this.pnlNewestVer.TabIndex = 8;
			this.pnlNewestVer.Visible = false;
			// 
			// pnlNewestVerInner
			// 
			this.pnlNewestVerInner.AutoSize = true;
			this.pnlNewestVerInner.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink;
			this.pnlNewestVerInner.BackColor = System.Drawing.Color.Transparent;
			this.pnlNewestVerInner.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("pnlNewestVerInner.BackgroundImage")));
			this.pnlNewestVerInner.Controls.Add(this.lblNewestVer);
			this.pnlNewestVerInner.Dock = System.Windows.Forms.DockStyle.Fill;
			this.pnlNewestVerInner.Header.FontSize = 0F;
			this.pnlNewestVerInner.Header.ForeColor = System.Drawing.SystemColors.ControlText;
			this.pnlNewestVerInner.Header.Padding = new System.Windows.Forms.Padding(0, 0, 4, 0);
			this.pnlNewestVerInner.Header.Text = "";
			this.pnlNewestVerInner.Header.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
			this.pnlNewestVerInner.Header.Visible = false;
			this.pnlNewestVerInner.Header.Width = 150;
			this.pnlNewestVerInner.Location = new System.Drawing.Point(2, 2);
			this.pnlNewestVerInner.Name = "pnlNewestVerInner";
			this.pnlNewestVerInner.Size = new System.Drawing.Size(48, 24);
			this.pnlNewestVerInner.TabIndex = 9;
			this.pnlNewestVerInner.UnderlineColor = System.Drawing.SystemColors.ControlDark;
			this.pnlNewestVerInner.UnderlineVisible = false;
			// 
			// lblNewestVer
			// 
			this.lblNewestVer.AutoSize = true;
			this.lblNewestVer.BackColor = System.Drawing.Color.Transparent;
			this.lblNewestVer.Font = new System.Drawing.Font("Meiryo UI", 9.75F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
			this.lblNewestVer.ForeColor = System.Drawing.Color.White;
			this.pnlNewestVerInner.SetHorizontalDock(this.lblNewestVer, Ralvero.Common.UI.LinerPanelHorizontalDock.Center);
			this.lblNewestVer.Location = new System.Drawing.Point(1, 4);
			this.lblNewestVer.Margin = new System.Windows.Forms.Padding(0);
			this.lblNewestVer.Name = "lblNewestVer";
			this.lblNewestVer.Padding = new System.Windows.Forms.Padding(6, 0, 6, 0);
			this.lblNewestVer.Size = new System.Drawing.Size(47, 17);
			this.lblNewestVer.TabIndex = 7;
			this.lblNewestVer.Text = "***";
			this.lblNewestVer.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
			this.pnlNewestVerInner.SetVerticalDock(this.lblNewestVer, Ralvero.Common.UI.LinerPanelVerticalDock.Center);
			this.lblNewestVer.DoubleClick += new System.EventHandler(this.lblNewestVer_DoubleClick);
			// 
			// dataAcquisitionCtrl1
			// 
			this.dataAcquisitionCtrl1.AutoSize = true;
			this.dataAcquisitionCtrl1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink;
			this.dataAcquisitionCtrl1.Dock = System.Windows.Forms.DockStyle.Right;
			this.dataAcquisitionCtrl1.Font = new System.Drawing.Font("Meiryo UI", 9.75F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
			this.dataAcquisitionCtrl1.Location = new System.Drawing.Point(53, 1);
			this.dataAcquisitionCtrl1.Margin = new System.Windows.Forms.Padding(0);
			this.dataAcquisitionCtrl1.Name = "dataAcquisitionCtrl1";
			this.dataAcquisitionCtrl1.Padding = new System.Windows.Forms.Padding(2);
			this.dataAcquisitionCtrl1.Size = new System.Drawing.Size(121, 28);
			this.dataAcquisitionCtrl1.TabIndex = 10;
			// 
			// panel2
			// 
			this.panel2.AutoSize = true;
			this.panel2.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink;
			this.panel2.Controls.Add(this.panel1);
			this.panel2.Controls.Add(this.panelEx2);
			this.panel2.Controls.Add(this.btnAiChat);
			this.panel2.Controls.Add(this.btnHelp);
			this.panel2.Controls.Add(this.panelEx1);
			this.panel2.Dock = System.Windows.Forms.DockStyle.Right;
			this.panel2.Header.FontSize = 0F;
			this.panel2.Header.ForeColor = System.Drawing.SystemColors.ControlText;
			this.panel2.Header.Padding = new System.Windows.Forms.Padding(0, 0, 4, 0);
			this.panel2.Header.Text = "";
			this.panel2.Header.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
			this.panel2.Header.Visible = false;
			this.panel2.Header.Width = 150;
			this.panel2.Location = new System.Drawing.Point(174, 1);
			this.panel2.Name = "panel2";
			this.panel2.Padding = new System.Windows.Forms.Padding(0, 2, 0, 2);
			this.panel2.Size = new System.Drawing.Size(90, 28);
			this.panel2.TabIndex = 12;
			this.panel2.UnderlineColor = System.Drawing.SystemColors.ControlDark;
			this.panel2.UnderlineVisible = false;
			// 
			// panel1
			// 
			this.panel1.AutoScrollControlIntoView = true;
			this.panel1.BackColor = System.Drawing.Color.Transparent;
			this.panel1.BorderColor = System.Drawing.Color.Black;
			this.panel1.BorderStyle = System.Drawing.Drawing2D.DashStyle.Solid;
			this.panel1.BorderWidth = 0;
			this.panel1.Curvature = 0;
			this.panel1.Cutting = 0;
			this.panel1.FillColor = System.Drawing.Color.Transparent;
			this.panel1.FillColor2 = System.Drawing.Color.Transparent;
			this.panel1.FillColor2Position = 0.5F;
			this.panel1.FillColor3 = System.Drawing.Color.Empty;
			this.panel1.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal;
			this.panel2.SetHorizontalDock(this.panel1, Ralvero.Common.UI.LinerPanelHorizontalDock.None);
			this.panel1.Location = new System.Drawing.Point(86, 2);
			this.panel1.MouseDownBackColor = System.Drawing.Color.Empty;
			this.panel1.MouseOverBackColor = System.Drawing.Color.Empty;
			this.panel1.MouseWheelEnabled = true;
			this.panel1.Name = "panel1";
			this.panel1.SeparatorColor = System.Drawing.Color.FromArgb(((int)(((byte)(95)))), ((int)(((byte)(102)))), ((int)(((byte)(110)))));
			this.panel1.SeparatorWidth = 1;
			this.panel1.ShowHSeparator = false;
			this.panel1.ShowVSeparator = true;
			this.panel1.Size = new System.Drawing.Size(1, 24);
			this.panel1.TabIndex = 11;
			this.panel1.UseCurvatureLeftBottom = true;
			this.panel1.UseCurvatureLeftTop = true;
			this.panel1.UseCurvatureRightBottom = true;
			this.panel1.UseCurvatureRightTop = true;
			this.panel1.UseCuttingLeftBottom = true;
			this.panel1.UseCuttingLeftTop = true;
			this.panel1.UseCuttingRightBottom = true;
			this.panel1.UseCuttingRightTop = true;
			this.panel2.SetVerticalDock(this.panel1, Ralvero.Common.UI.LinerPanelVerticalDock.Fill);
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
			this.panelEx2.FillColor = System.Drawing.Color.Transparent;
			this.panelEx2.FillColor2 = System.Drawing.Color.Transparent;
			this.panelEx2.FillColor2Position = 0.5F;
			this.panelEx2.FillColor3 = System.Drawing.Color.Empty;
			this.panelEx2.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal;
			this.panel2.SetHorizontalDock(this.panelEx2, Ralvero.Common.UI.LinerPanelHorizontalDock.None);
			this.panelEx2.Location = new System.Drawing.Point(82, 2);
			this.panelEx2.MouseDownBackColor = System.Drawing.Color.Empty;
			this.panelEx2.MouseOverBackColor = System.Drawing.Color.Empty;
			this.panelEx2.MouseWheelEnabled = true;
			this.panelEx2.Name = "panelEx2";
			this.panelEx2.SeparatorColor = System.Drawing.Color.FromArgb(((int)(((byte)(95)))), ((int)(((byte)(102)))), ((int)(((byte)(110)))));
			this.panelEx2.SeparatorWidth = 1;
			this.panelEx2.ShowHSeparator = false;
			this.panelEx2.ShowVSeparator = false;
			this.panelEx2.Size = new System.Drawing.Size(4, 24);
			this.panelEx2.TabIndex = 16;
			this.panelEx2.UseCurvatureLeftBottom = true;
			this.panelEx2.UseCurvatureLeftTop = true;
			this.panelEx2.UseCurvatureRightBottom = true;
			this.panelEx2.UseCurvatureRightTop = true;
			this.panelEx2.UseCuttingLeftBottom = true;
			this.panelEx2.UseCuttingLeftTop = true;
			this.panelEx2.UseCuttingRightBottom = true;
			this.panelEx2.UseCuttingRightTop = true;
			this.panel2.SetVerticalDock(this.panelEx2, Ralvero.Common.UI.LinerPanelVerticalDock.Fill);
			// 
			// btnAiChat
			// 
			this.btnAiChat.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("btnAiChat.BackgroundImage")));
			this.btnAiChat.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch;
			this.btnAiChat.BackgroundSize = 0;
			this.btnAiChat.DisabledImage = null;
			this.btnAiChat.EnabledImage = null;
			this.btnAiChat.FillColor = System.Drawing.Color.Transparent;
			this.btnAiChat.FillColor2 = System.Drawing.Color.Transparent;
			this.btnAiChat.FlatAppearance.BorderSize = 0;
			this.btnAiChat.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
			this.btnAiChat.Font = new System.Drawing.Font("Meiryo UI", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
			this.panel2.SetHorizontalDock(this.btnAiChat, Ralvero.Common.UI.LinerPanelHorizontalDock.None);
			this.btnAiChat.Image = global::Ralvero.VALVARIO.KMV.Properties.Resources.AiChat24;
			this.btnAiChat.Location = new System.Drawing.Point(42, 2);
			this.btnAiChat.Margin = new System.Windows.Forms.Padding(0);
			this.btnAiChat.Name = "btnAiChat";
			this.btnAiChat.Size = new System.Drawing.Size(40, 24);
			this.btnAiChat.Style = Ralvero.Common.UI.ButtonStyle.Normal;
			this.btnAiChat.TabIndex = 17;
			this.btnAiChat.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
			this.btnAiChat.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage;
			this.toolTip.SetToolTip(this.btnAiChat, "||表示しているアプリのマニュアルを表示します||");
			this.btnAiChat.UseVisualStyleBackColor = true;
			this.panel2.SetVerticalDock(this.btnAiChat, Ralvero.Common.UI.LinerPanelVerticalDock.Fill);
			this.btnAiChat.Click += new System.EventHandler(this.btnAiChat_Click);
			// 
			// btnHelp
			// 
			this.btnHelp.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("btnHelp.BackgroundImage")));
			this.btnHelp.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch;
			this.btnHelp.BackgroundSize = 0;
			this.btnHelp.DisabledImage = null;
			this.btnHelp.EnabledImage = null;
			this.btnHelp.FillColor = System.Drawing.Color.Transparent;
			this.btnHelp.FillColor2 = System.Drawing.Color.Transparent;
			this.btnHelp.FlatAppearance.BorderSize = 0;
			this.btnHelp.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
			this.btnHelp.Font = new System.Drawing.Font("Meiryo UI", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
			this.panel2.SetHorizontalDock(this.btnHelp, Ralvero.Common.UI.LinerPanelHorizontalDock.None);
			this.btnHelp.Image = global::Ralvero.VALVARIO.KMV.Properties.Resources.Manual24;
			this.btnHelp.Location = new System.Drawing.Point(2, 2);
			this.btnHelp.Margin = new System.Windows.Forms.Padding(0);
			this.btnHelp.Name = "btnHelp";
			this.btnHelp.Size = new System.Drawing.Size(40, 24);
			this.btnHelp.Style = Ralvero.Common.UI.ButtonStyle.Normal;
			this.btnHelp.TabIndex = 15;
			this.btnHelp.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
			this.btnHelp.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage;
			this.toolTip.SetToolTip(this.btnHelp, "||表示しているアプリのマニュアルを表示します||");
			this.btnHelp.UseVisualStyleBackColor = true;
			this.panel2.SetVerticalDock(this.btnHelp, Ralvero.Common.UI.LinerPanelVerticalDock.Fill);
			this.btnHelp.Click += new System.EventHandler(this.btnHelp_Click);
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
			this.panelEx1.FillColor = System.Drawing.Color.Transparent;
			this.panelEx1.FillColor2 = System.Drawing.Color.Transparent;
			this.panelEx1.FillColor2Position = 0.5F;
			this.panelEx1.FillColor3 = System.Drawing.Color.Empty;
			this.panelEx1.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal;
			this.panel2.SetHorizontalDock(this.panelEx1, Ralvero.Common.UI.LinerPanelHorizontalDock.None);
			this.panelEx1.Location = new System.Drawing.Point(0, 2);
			this.panelEx1.MouseDownBackColor = System.Drawing.Color.Empty;
			this.panelEx1.MouseOverBackColor = System.Drawing.Color.Empty;
			this.panelEx1.MouseWheelEnabled = true;
			this.panelEx1.Name = "panelEx1";
			this.panelEx1.SeparatorColor = System.Drawing.Color.FromArgb(((int)(((byte)(95)))), ((int)(((byte)(102)))), ((int)(((byte)(110)))));
			this.panelEx1.SeparatorWidth = 1;
			this.panelEx1.ShowHSeparator = false;
			this.panelEx1.ShowVSeparator = false;
			this.panelEx1.Size = new System.Drawing.Size(2, 24);
			this.panelEx1.TabIndex = 14;
			this.panelEx1.UseCurvatureLeftBottom = true;
			this.panelEx1.UseCurvatureLeftTop = true;
			this.panelEx1.UseCurvatureRightBottom = true;
			this.panelEx1.UseCurvatureRightTop = true;
			this.panelEx1.UseCuttingLeftBottom = true;
			this.panelEx1.UseCuttingLeftTop = true;
			this.panelEx1.UseCuttingRightBottom = true;
			this.panelEx1.UseCuttingRightTop = true;
			this.panel2.SetVerticalDock(this.panelEx1, Ralvero.Common.UI.LinerPanelVerticalDock.Fill);
			// 
			// lblNetworkState
			// 
			this.lblNetworkState.Dock = System.Windows.Forms.DockStyle.Right;
			this.lblNetworkState.Font = new System.Drawing.Font("Meiryo UI", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
			this.lblNetworkState.ForeColor = System.Drawing.Color.Black;
			this.lblNetworkState.Location = new System.Drawing.Point(264, 1);
			this.lblNetworkState.Name = "lblNetworkState";
			this.lblNetworkState.Size = new System.Drawing.Size(85, 28);
			this.lblNetworkState.TabIndex = 4;
			this.lblNetworkState.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
			// 
			// picNetworkState
			// 
			this.picNetworkState.Dock = System.Windows.Forms.DockStyle.Right;
			this.picNetworkState.Location = new System.Drawing.Point(349, 1);
			this.picNetworkState.Name = "picNetworkState";
			this.picNetworkState.Size = new System.Drawing.Size(34, 28);
			this.picNetworkState.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage;
			this.picNetworkState.TabIndex = 6;
			this.picNetworkState.TabStop = false;
			// 
			// panel4
			// 
			this.panel4.Dock = System.Windows.Forms.DockStyle.Right;
			this.panel4.Location = new System.Drawing.Point(383, 1);
			this.panel4.Name = "panel4";
			this.panel4.Size = new System.Drawing.Size(2, 28);
			this.panel4.TabIndex = 5;
			// 
			// tmrRefresh
			// 
			this.tmrRefresh.Enabled = true;
			this.tmrRefresh.Tick += new System.EventHandler(this.tmrRefresh_Tick);
			// 
			// tab
			// 
			this.tab.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(128)))), ((int)(((byte)(128)))), ((int)(((byte)(128)))));
			this.tab.CanPinned = true;
			this.tab.Dock = System.Windows.Forms.DockStyle.Top;
			this.tab.ExternalWindowEnabled = true;
			this.tab.Font = new System.Drawing.Font("Meiryo UI", 11.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
			this.tab.Location = new System.Drawing.Point(0, 0);
			this.tab.MaxTabWidth = 220;
			this.tab.MovingGuideColor = System.Drawing.Color.FromArgb(((int)(((byte)(255)))), ((int)(((byte)(255)))), ((int)(((byte)(255)))));
			this.tab.Name = "tab";
			this.tab.Size = new System.Drawing.Size(1280, 45);
			this.tab.TabIndex = 5;
			this.tab.UseButtonBackColor = false;
			this.tab.UseIcon = true;
			// 
			// pnlAiChat
			// 
			this.pnlAiChat.Dock = System.Windows.Forms.DockStyle.Right;
			this.pnlAiChat.Location = new System.Drawing.Point(980, 45);
			this.pnlAiChat.Name = "pnlAiChat";
			this.pnlAiChat.Size = new System.Drawing.Size(300, 675);
			this.pnlAiChat.TabIndex = 7;
			// 
			// aiChatSplitter
			// 
			this.aiChatSplitter.BackColor = System.Drawing.Color.Transparent;
			this.aiChatSplitter.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom;
			this.aiChatSplitter.CanExpand = false;
			this.aiChatSplitter.Dock = System.Windows.Forms.DockStyle.Right;
			this.aiChatSplitter.Location = new System.Drawing.Point(974, 45);
			this.aiChatSplitter.MinSize = 0;
			this.aiChatSplitter.MouseOverBackColor = System.Drawing.Color.Empty;
			this.aiChatSplitter.Name = "aiChatSplitter";
			this.aiChatSplitter.Size = new System.Drawing.Size(6, 675);
			this.aiChatSplitter.TabIndex = 8;
			this.aiChatSplitter.TabStop = false;
			// 
			// MainForm
			// 
			this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None;
			this.ClientSize = new System.Drawing.Size(1280, 720);
			this.Controls.Add(this.aiChatSplitter);
			this.Controls.Add(this.pnlAiChat);
			this.Controls.Add(this.tab);
			this.Controls.Add(this.pnlInfo);
			this.Font = new System.Drawing.Font("Meiryo UI", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
			this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None;
			this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
			this.IsMdiContainer = true;
			this.Name = "MainForm";
			this.Text = "SELSAREN-MICS Viewer";
			this.FormClosing += new System.Windows.Forms.FormClosingEventHandler(this.MainForm_FormClosing);
			this.FormClosed += new System.Windows.Forms.FormClosedEventHandler(this.MainForm_FormClosed);
			this.Load += new System.EventHandler(this.MainForm_Load);
			this.SizeChanged += new System.EventHandler(this.MainForm_SizeChanged);
			this.pnlInfo.ResumeLayout(false);
			this.pnlInfo.PerformLayout();
			this.pnlNewestVer.ResumeLayout(false);
			this.pnlNewestVer.PerformLayout();
			this.pnlNewestVerInner.ResumeLayout(false);
			this.pnlNewestVerInner.PerformLayout();
			this.panel2.ResumeLayout(false);
			((System.ComponentModel.ISupportInitialize)(this.picNetworkState)).EndInit();
			this.ResumeLayout(false);
			this.PerformLayout();
		}

		#endregion

		private System.Windows.Forms.Panel pnlInfo;
		private System.Windows.Forms.Label lblNetworkState;
		private System.Windows.Forms.Panel panel4;
		private Ralvero.VALVARIO.KMLib.Controls.MdiTab tab;
		private System.Windows.Forms.Timer tmrRefresh;
		private System.Windows.Forms.PictureBox picNetworkState;
		private Ralvero.Common.UI.LinerPanel pnlNewestVerInner;
		private System.Windows.Forms.Label lblNewestVer;
		private Ralvero.VALVARIO.KMLib.Controls.DataAcquisitionCtrl dataAcquisitionCtrl1;
		private System.Windows.Forms.Panel pnlNewestVer;
		private Ralvero.Common.UI.PanelEx panel1;
		private Ralvero.Common.UI.LinerPanel panel2;
		private Ralvero.Common.UI.PanelEx panelEx1;
		private Ralvero.VALVARIO.KMLib.Controls.KmButton btnHelp;
		private Ralvero.Common.UI.PanelEx panelEx2;
		private System.Windows.Forms.ToolTip toolTip;
		private System.Windows.Forms.Panel pnlAiChat;
		private Ralvero.VALVARIO.KMLib.Controls.KmSplitter aiChatSplitter;
		private Ralvero.VALVARIO.KMLib.Controls.KmButton btnAiChat;
		private System.Windows.Forms.Timer timer1;
	}
}
