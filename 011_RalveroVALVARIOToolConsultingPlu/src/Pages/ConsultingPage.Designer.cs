namespace Ralvero.VALVARIO.ToolConsultingPlugin.Pages
{
	partial class ConsultingPage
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

		#region Component Designer generated code

		private void InitializeComponent()
		{
			System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(ConsultingPage));
			this.lblMsg = new System.Windows.Forms.Label();
			this.panel5 = new System.Windows.Forms.Panel();
			this.pnlMenu = new Ralvero.Common.UI.LinerPanel();
			this.btnPrimary = new Ralvero.VALVARIO.KMLib.Controls.PrimaryButton();
			this.commonInfoView = new Ralvero.VALVARIO.ToolConsultingPlugin.Pages.CommonInfoView();
			this.pnlScroll = new Ralvero.Common.UI.PanelEx();
			this.pnlItems = new System.Windows.Forms.Panel();
			this.pnlAddTool = new Ralvero.Common.UI.LinerPanel();
			this.btnAddTool = new Ralvero.VALVARIO.KMLib.Controls.KmButton();
			this.panel3 = new System.Windows.Forms.Panel();
			this.pnlItemInfoViews = new System.Windows.Forms.Panel();
			this.pnlRight = new System.Windows.Forms.Panel();
			this.shareInfoView = new Ralvero.VALVARIO.ToolConsultingPlugin.Pages.ShareInfoView();
			this.panel1 = new System.Windows.Forms.Panel();
			this.btnRefresh = new Ralvero.VALVARIO.KMLib.Controls.KmButton();
			this.btnExcelWrite = new Ralvero.VALVARIO.KMLib.Controls.KmButton();
			this.pnlMain.SuspendLayout();
			this.pnlMenu.SuspendLayout();
			this.pnlScroll.SuspendLayout();
			this.pnlItems.SuspendLayout();
			this.pnlAddTool.SuspendLayout();
			this.panel1.SuspendLayout();
			this.SuspendLayout();
			// 
			// pnlMain
			// 
			this.pnlMain.Controls.Add(this.pnlScroll);
			this.pnlMain.Controls.Add(this.commonInfoView);
			this.pnlMain.Controls.Add(this.shareInfoView);
			this.pnlMain.Controls.Add(this.panel1);
			this.pnlMain.Controls.Add(this.pnlMenu);
			this.pnlMain.Controls.Add(this.lblMsg);
			this.pnlMain.Controls.Add(this.panel5);
			this.pnlMain.TabIndex = 1;
			// 
			// lblMsg
			// 
			this.lblMsg.Dock = System.Windows.Forms.DockStyle.Top;
			this.lblMsg.Font = new System.Drawing.Font("MS UI Gothic", 15.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
			this.lblMsg.Location = new System.Drawing.Point(0, 10);
			this.lblMsg.Name = "lblMsg";
			this.lblMsg.Size = new System.Drawing.Size(1100, 60);
			this.lblMsg.TabIndex = 8;
			this.lblMsg.Text = "***";
			this.lblMsg.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
			// 
			// panel5
			// 
			this.panel5.Dock = System.Windows.Forms.DockStyle.Top;
			this.panel5.Location = new System.Drawing.Point(0, 0);
			this.panel5.Name = "panel5";
			this.panel5.Size = new System.Drawing.Size(1100, 10);
			this.panel5.TabIndex = 7;
			// 
			// pnlMenu
			// 
			this.pnlMenu.BackColor = System.Drawing.SystemColors.ControlLightLight;
			this.pnlMenu.Controls.Add(this.btnPrimary);
			this.pnlMenu.Dock = System.Windows.Forms.DockStyle.Bottom;
			this.pnlMenu.Header.FontSize = 0F;
			this.pnlMenu.Header.ForeColor = System.Drawing.SystemColors.ControlText;
			this.pnlMenu.Header.Padding = new System.Windows.Forms.Padding(0, 0, 4, 0);
			this.pnlMenu.Header.Text = "";
			this.pnlMenu.Header.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
			this.pnlMenu.Header.Visible = false;
			this.pnlMenu.Header.Width = 150;
			this.pnlMenu.Location = new System.Drawing.Point(0, 945);
			this.pnlMenu.Name = "pnlMenu";
			this.pnlMenu.Size = new System.Drawing.Size(1100, 55);
			this.pnlMenu.TabIndex = 9;
			this.pnlMenu.UnderlineColor = System.Drawing.SystemColors.ControlDark;
			this.pnlMenu.UnderlineVisible = false;
			// 
			// btnPrimary
			// 
			this.btnPrimary.BackColor = System.Drawing.Color.Transparent;
			this.btnPrimary.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("btnPrimary.BackgroundImage")));
			this.btnPrimary.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch;
			this.btnPrimary.Font = new System.Drawing.Font("Meiryo UI", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
			this.pnlMenu.SetHorizontalDock(this.btnPrimary, Ralvero.Common.UI.LinerPanelHorizontalDock.Center);
			this.btnPrimary.Image = null;
			this.btnPrimary.Location = new System.Drawing.Point(390, 4);
			this.btnPrimary.Margin = new System.Windows.Forms.Padding(4);
			this.btnPrimary.Name = "btnPrimary";
			this.btnPrimary.Size = new System.Drawing.Size(320, 46);
			this.btnPrimary.TabIndex = 1;
			this.btnPrimary.Text = "***";
			this.pnlMenu.SetVerticalDock(this.btnPrimary, Ralvero.Common.UI.LinerPanelVerticalDock.Center);
			this.btnPrimary.Click += new System.EventHandler(this.btnPrimary_Click);
			// 
			// commonInfoView
			// 
			this.commonInfoView.AutoSize = true;
			this.commonInfoView.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink;
			this.commonInfoView.BackColor = System.Drawing.SystemColors.ControlLightLight;
			this.commonInfoView.Dock = System.Windows.Forms.DockStyle.Top;
			this.commonInfoView.Font = new System.Drawing.Font("MS UI Gothic", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
			this.commonInfoView.Location = new System.Drawing.Point(0, 179);
			this.commonInfoView.Margin = new System.Windows.Forms.Padding(6, 5, 6, 5);
			this.commonInfoView.MinimumSize = new System.Drawing.Size(500, 0);
			this.commonInfoView.Name = "commonInfoView";
			this.commonInfoView.Padding = new System.Windows.Forms.Padding(8);
			this.commonInfoView.Size = new System.Drawing.Size(1100, 144);
			this.commonInfoView.TabIndex = 10;
			// 
			// pnlScroll
			// 
			this.pnlScroll.AutoScroll = true;
			this.pnlScroll.AutoScrollControlIntoView = false;
			this.pnlScroll.BackColor = System.Drawing.Color.Transparent;
			this.pnlScroll.BorderColor = System.Drawing.Color.Black;
			this.pnlScroll.BorderStyle = System.Drawing.Drawing2D.DashStyle.Solid;
			this.pnlScroll.BorderWidth = 0;
			this.pnlScroll.Controls.Add(this.pnlItems);
			this.pnlScroll.Curvature = 0;
			this.pnlScroll.Cutting = 0;
			this.pnlScroll.Dock = System.Windows.Forms.DockStyle.Fill;
			this.pnlScroll.FillColor = System.Drawing.Color.Transparent;
			this.pnlScroll.FillColor2 = System.Drawing.Color.Transparent;
			this.pnlScroll.FillColor2Position = 0.5F;
			this.pnlScroll.FillColor3 = System.Drawing.Color.Empty;
			this.pnlScroll.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal;
			this.pnlScroll.Location = new System.Drawing.Point(0, 323);
			this.pnlScroll.MouseDownBackColor = System.Drawing.Color.Empty;
			this.pnlScroll.MouseOverBackColor = System.Drawing.Color.Empty;
			this.pnlScroll.MouseWheelEnabled = true;
			this.pnlScroll.Name = "pnlScroll";
			this.pnlScroll.Padding = new System.Windows.Forms.Padding(14);
			this.pnlScroll.SeparatorColor = System.Drawing.SystemColors.ControlDark;
			this.pnlScroll.SeparatorWidth = 1;
			this.pnlScroll.ShowHSeparator = false;
			this.pnlScroll.ShowVSeparator = false;
			this.pnlScroll.Size = new System.Drawing.Size(1100, 622);
			this.pnlScroll.TabIndex = 11;
			this.pnlScroll.UseCurvatureLeftBottom = true;
			this.pnlScroll.UseCurvatureLeftTop = true;
			this.pnlScroll.UseCurvatureRightBottom = true;
			this.pnlScroll.UseCurvatureRightTop = true;
			this.pnlScroll.UseCuttingLeftBottom = true;
			this.pnlScroll.UseCuttingLeftTop = true;
			this.pnlScroll.UseCuttingRightBottom = true;
			this.pnlScroll.UseCuttingRightTop = true;
			// 
			// pnlItems
			// 
			this.pnlItems.AutoSize = true;
			this.pnlItems.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink;
			this.pnlItems.Controls.Add(this.pnlAddTool);
			this.pnlItems.Controls.Add(this.panel3);
			this.pnlItems.Controls.Add(this.pnlItemInfoViews);
			this.pnlItems.Controls.Add(this.pnlRight);
			this.pnlItems.Location = new System.Drawing.Point(14, 14);
			this.pnlItems.MinimumSize = new System.Drawing.Size(2700, 0);
			this.pnlItems.Name = "pnlItems";
			this.pnlItems.Size = new System.Drawing.Size(2700, 80);
			this.pnlItems.TabIndex = 0;
			// 
			// pnlAddTool
			// 
			this.pnlAddTool.Controls.Add(this.btnAddTool);
			this.pnlAddTool.Dock = System.Windows.Forms.DockStyle.Top;
			this.pnlAddTool.Header.FontSize = 0F;
			this.pnlAddTool.Header.ForeColor = System.Drawing.SystemColors.ControlText;
			this.pnlAddTool.Header.Padding = new System.Windows.Forms.Padding(0, 0, 4, 0);
			this.pnlAddTool.Header.Text = "";
			this.pnlAddTool.Header.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
			this.pnlAddTool.Header.Visible = false;
			this.pnlAddTool.Header.Width = 150;
			this.pnlAddTool.Location = new System.Drawing.Point(0, 30);
			this.pnlAddTool.Name = "pnlAddTool";
			this.pnlAddTool.Size = new System.Drawing.Size(2696, 50);
			this.pnlAddTool.TabIndex = 2;
			this.pnlAddTool.UnderlineColor = System.Drawing.SystemColors.ControlDark;
			this.pnlAddTool.UnderlineVisible = false;
			// 
			// btnAddTool
			// 
			this.btnAddTool.AutoSize = true;
			this.btnAddTool.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink;
			this.btnAddTool.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("btnAddTool.BackgroundImage")));
			this.btnAddTool.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch;
			this.btnAddTool.BackgroundSize = 0;
			this.btnAddTool.DisabledImage = null;
			this.btnAddTool.EnabledImage = null;
			this.btnAddTool.FillColor = System.Drawing.Color.Transparent;
			this.btnAddTool.FillColor2 = System.Drawing.Color.Transparent;
			this.pnlAddTool.SetHorizontalDock(this.btnAddTool, Ralvero.Common.UI.LinerPanelHorizontalDock.Left);
			this.btnAddTool.Image = global::Ralvero.VALVARIO.ToolConsultingPlugin.Properties.Resources.Add20;
			this.btnAddTool.ImageAlign = System.Drawing.ContentAlignment.MiddleRight;
			this.btnAddTool.Location = new System.Drawing.Point(0, 2);
			this.btnAddTool.Name = "btnAddTool";
			this.btnAddTool.Padding = new System.Windows.Forms.Padding(10);
			this.btnAddTool.Size = new System.Drawing.Size(178, 46);
			this.btnAddTool.Style = Ralvero.Common.UI.ButtonStyle.Normal;
			this.btnAddTool.TabIndex = 1;
			this.btnAddTool.Text = "||別の工具も追加||";
			this.btnAddTool.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
			this.btnAddTool.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText;
			this.btnAddTool.UseVisualStyleBackColor = true;
			this.pnlAddTool.SetVerticalDock(this.btnAddTool, Ralvero.Common.UI.LinerPanelVerticalDock.Center);
			this.btnAddTool.Click += new System.EventHandler(this.btnAddTool_Click);
			// 
			// panel3
			// 
			this.panel3.Dock = System.Windows.Forms.DockStyle.Top;
			this.panel3.Location = new System.Drawing.Point(0, 0);
			this.panel3.Name = "panel3";
			this.panel3.Size = new System.Drawing.Size(2696, 30);
			this.panel3.TabIndex = 1;
			// 
			// pnlItemInfoViews
			// 
			this.pnlItemInfoViews.AutoSize = true;
			this.pnlItemInfoViews.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink;
			this.pnlItemInfoViews.Dock = System.Windows.Forms.DockStyle.Top;
			this.pnlItemInfoViews.Location = new System.Drawing.Point(0, 0);
			this.pnlItemInfoViews.Name = "pnlItemInfoViews";
			this.pnlItemInfoViews.Size = new System.Drawing.Size(2696, 0);
			this.pnlItemInfoViews.TabIndex = 1;
			// 
			// pnlRight
			// 
			this.pnlRight.Dock = System.Windows.Forms.DockStyle.Right;
			this.pnlRight.Location = new System.Drawing.Point(2696, 0);
			this.pnlRight.Name = "pnlRight";
			this.pnlRight.Size = new System.Drawing.Size(4, 80);
			this.pnlRight.TabIndex = 2;
			// 
			// shareInfoView
			// 
			this.shareInfoView.AutoSize = true;
			this.shareInfoView.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink;
			this.shareInfoView.Dock = System.Windows.Forms.DockStyle.Top;
			this.shareInfoView.Font = new System.Drawing.Font("MS UI Gothic", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
			this.shareInfoView.Location = new System.Drawing.Point(0, 100);
			this.shareInfoView.MinimumSize = new System.Drawing.Size(500, 0);
			this.shareInfoView.Name = "shareInfoView";
			this.shareInfoView.Padding = new System.Windows.Forms.Padding(8);
			this.shareInfoView.Size = new System.Drawing.Size(1100, 79);
			this.shareInfoView.TabIndex = 12;
			// 
			// panel1
			// 
			this.panel1.Controls.Add(this.btnRefresh);
			this.panel1.Controls.Add(this.btnExcelWrite);
			this.panel1.Dock = System.Windows.Forms.DockStyle.Top;
			this.panel1.Location = new System.Drawing.Point(0, 70);
			this.panel1.Name = "panel1";
			this.panel1.Size = new System.Drawing.Size(1100, 30);
			this.panel1.TabIndex = 13;
			// 
			// btnRefresh
			// 
			this.btnRefresh.AutoSize = true;
			this.btnRefresh.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink;
			this.btnRefresh.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("btnRefresh.BackgroundImage")));
			this.btnRefresh.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch;
			this.btnRefresh.BackgroundSize = 0;
			this.btnRefresh.DisabledImage = null;
			this.btnRefresh.Dock = System.Windows.Forms.DockStyle.Right;
			this.btnRefresh.EnabledImage = null;
			this.btnRefresh.FillColor = System.Drawing.Color.Transparent;
			this.btnRefresh.FillColor2 = System.Drawing.Color.Transparent;
			this.btnRefresh.FlatAppearance.BorderSize = 0;
			this.btnRefresh.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
			this.btnRefresh.Font = new System.Drawing.Font("MS UI Gothic", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
			this.btnRefresh.Image = global::Ralvero.VALVARIO.ToolConsultingPlugin.Properties.Resources.Refresh20;
			this.btnRefresh.Location = new System.Drawing.Point(888, 0);
			this.btnRefresh.Name = "btnRefresh";
			this.btnRefresh.Padding = new System.Windows.Forms.Padding(6, 0, 6, 0);
			this.btnRefresh.Size = new System.Drawing.Size(87, 30);
			this.btnRefresh.Style = Ralvero.Common.UI.ButtonStyle.Normal;
			this.btnRefresh.TabIndex = 12;
			this.btnRefresh.Text = "||更新||";
			this.btnRefresh.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText;
			this.btnRefresh.UseVisualStyleBackColor = true;
			this.btnRefresh.Click += new System.EventHandler(this.btnRefresh_Click);
			// 
			// btnExcelWrite
			// 
			this.btnExcelWrite.AutoSize = true;
			this.btnExcelWrite.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink;
			this.btnExcelWrite.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("btnExcelWrite.BackgroundImage")));
			this.btnExcelWrite.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch;
			this.btnExcelWrite.BackgroundSize = 0;
			this.btnExcelWrite.DisabledImage = null;
			this.btnExcelWrite.Dock = System.Windows.Forms.DockStyle.Right;
			this.btnExcelWrite.EnabledImage = null;
			this.btnExcelWrite.FillColor = System.Drawing.Color.Transparent;
			this.btnExcelWrite.FillColor2 = System.Drawing.Color.Transparent;
			this.btnExcelWrite.FlatAppearance.BorderSize = 0;
			this.btnExcelWrite.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
			this.btnExcelWrite.Font = new System.Drawing.Font("MS UI Gothic", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
			this.btnExcelWrite.Image = global::Ralvero.VALVARIO.ToolConsultingPlugin.Properties.Resources.Excel20;
			this.btnExcelWrite.Location = new System.Drawing.Point(975, 0);
			this.btnExcelWrite.Name = "btnExcelWrite";
			this.btnExcelWrite.Padding = new System.Windows.Forms.Padding(6, 0, 6, 0);
			this.btnExcelWrite.Size = new System.Drawing.Size(125, 30);
			this.btnExcelWrite.Style = Ralvero.Common.UI.ButtonStyle.Normal;
			this.btnExcelWrite.TabIndex = 11;
			this.btnExcelWrite.Text = "||EXCEL保存||";
			this.btnExcelWrite.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText;
			this.btnExcelWrite.UseVisualStyleBackColor = true;
			this.btnExcelWrite.Click += new System.EventHandler(this.btnExcelWrite_Click);
			// 
			// ConsultingPage
			// 
			this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None;
			this.Name = "ConsultingPage";
			this.Load += new System.EventHandler(this.ConsultingPage_Load);
			this.pnlMain.ResumeLayout(false);
			this.pnlMain.PerformLayout();
			this.pnlMenu.ResumeLayout(false);
			this.pnlScroll.ResumeLayout(false);
			this.pnlScroll.PerformLayout();
			this.pnlItems.ResumeLayout(false);
			this.pnlItems.PerformLayout();
			this.pnlAddTool.ResumeLayout(false);
			this.pnlAddTool.PerformLayout();
			this.panel1.ResumeLayout(false);
			this.panel1.PerformLayout();
			this.ResumeLayout(false);

		}

		#endregion

		private System.Windows.Forms.Label lblMsg;
		private System.Windows.Forms.Panel panel5;
		private Ralvero.Common.UI.LinerPanel pnlMenu;
		private Ralvero.VALVARIO.KMLib.Controls.PrimaryButton btnPrimary;
		private CommonInfoView commonInfoView;
		private Ralvero.Common.UI.PanelEx pnlScroll;
		private System.Windows.Forms.Panel pnlItems;
		private Ralvero.VALVARIO.KMLib.Controls.KmButton btnAddTool;
		private Ralvero.Common.UI.LinerPanel pnlAddTool;
		private ShareInfoView shareInfoView;
		private System.Windows.Forms.Panel pnlItemInfoViews;
		private System.Windows.Forms.Panel panel3;
		private System.Windows.Forms.Panel pnlRight;
		private System.Windows.Forms.Panel panel1;
		private Ralvero.VALVARIO.KMLib.Controls.KmButton btnExcelWrite;
		private Ralvero.VALVARIO.KMLib.Controls.KmButton btnRefresh;
	}
}
