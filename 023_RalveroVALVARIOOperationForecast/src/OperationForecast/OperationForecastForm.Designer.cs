using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using Ralvero.VALVARIO.KMV.Controls;
using Ralvero.VALVARIO.KMLib.AppDashBoards;
using Ralvero.VALVARIO.KMLib.Forms;
using Ralvero.VALVARIO.KMLib.Controls;
using Ralvero.Common.UI;

namespace Ralvero.VALVARIO.OperationForecastPlugin.OperationForecast
{
	partial class OperationForecastForm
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
			this.components = new System.ComponentModel.Container();
			System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(OperationForecastForm));
			this.pnlMcSearch = new Ralvero.VALVARIO.KMV.Controls.CheckablePanel();
			this.pnlMcSelect = new System.Windows.Forms.Panel();
			this.btnMcSelect = new Ralvero.VALVARIO.KMLib.Controls.KmButton();
			this.labelSelectedMc = new System.Windows.Forms.Label();
			this.linerPanel1 = new Ralvero.Common.UI.LinerPanel();
			this.btnRefresh = new Ralvero.VALVARIO.KMLib.Controls.PrimaryButton();
			this.editor = new Ralvero.Common.UI.Editor(this.components);
			this.pnlMcStates = new System.Windows.Forms.Panel();
			this.pnlMcStateCtls = new Ralvero.Common.UI.PanelEx();
			this.mcStateCtl5 = new McStateCtl();
			this.mcStateCtl4 = new McStateCtl();
			this.mcStateCtl3 = new McStateCtl();
			this.mcStateCtl2 = new McStateCtl();
			this.mcStateCtl1 = new McStateCtl();
			this.panel1 = new System.Windows.Forms.Panel();
			this.pnlHeader = new System.Windows.Forms.Panel();
			this.ctrlHeader = new McStateCtl();
			this.linerPanel2 = new Ralvero.Common.UI.LinerPanel();
			this.lpChartConfig = new Ralvero.Common.UI.LinerPanel();
			this.btnChartConfigUpdate = new Ralvero.VALVARIO.KMLib.Controls.KmButton();
			this.label5 = new System.Windows.Forms.Label();
			this.numChartMax = new Ralvero.Common.UI.NumericBox();
			this.label4 = new System.Windows.Forms.Label();
			this.label3 = new System.Windows.Forms.Label();
			this.numChartMin = new Ralvero.Common.UI.NumericBox();
			this.label2 = new System.Windows.Forms.Label();
			this.panel2 = new System.Windows.Forms.Panel();
			this.bolScheduleVisible = new Ralvero.Common.UI.BoolBox();
			this.label1 = new System.Windows.Forms.Label();
			this.doubleBufferPanel = new Ralvero.Common.UI.DoubleBufferPanel();
			this.pnlBase = new System.Windows.Forms.Panel();
			this.pnlSchedule = new System.Windows.Forms.Panel();
			this.workScheduleCtrl = new Ralvero.VALVARIO.OperationForecastPlugin.OperationForecast.WorkScheduleCtrl();
			this.linerPanel3 = new Ralvero.Common.UI.LinerPanel();
			this.bolForecastShow = new Ralvero.Common.UI.BoolBox();
			this.label10 = new System.Windows.Forms.Label();
			this.editDashboardCtrl = new Ralvero.VALVARIO.KMLib.AppDashBoards.EditDashboardCtrl();
			this.pnlConfig.SuspendLayout();
			this.pnlTool.SuspendLayout();
			this.pnlMain.SuspendLayout();
			this.pnlConfigTool.SuspendLayout();
			this.pnlMcSearch.SuspendLayout();
			this.pnlMcSelect.SuspendLayout();
			this.linerPanel1.SuspendLayout();
			this.pnlMcStates.SuspendLayout();
			this.pnlMcStateCtls.SuspendLayout();
			this.panel1.SuspendLayout();
			this.linerPanel2.SuspendLayout();
			this.lpChartConfig.SuspendLayout();
			this.doubleBufferPanel.SuspendLayout();
			this.pnlBase.SuspendLayout();
			this.pnlSchedule.SuspendLayout();
			this.linerPanel3.SuspendLayout();
			this.SuspendLayout();
			// 
			// pnlConfig
			// 
			this.pnlConfig.Controls.Add(this.pnlMcSearch);
			this.pnlConfig.Location = new System.Drawing.Point(0, 0);
			this.pnlConfig.Size = new System.Drawing.Size(250, 1003);
			// 
			// pnlTool
			// 
			this.pnlTool.Controls.Add(this.editDashboardCtrl);
			this.pnlTool.Size = new System.Drawing.Size(1904, 34);
			// 
			// pnlMain
			// 
			this.pnlMain.Controls.Add(this.doubleBufferPanel);
			this.pnlMain.Size = new System.Drawing.Size(1644, 1003);
			this.pnlMain.Resize += new System.EventHandler(this.pnlMain_Resize);
			// 
			// pnlConfigTool
			// 
			this.pnlConfigTool.Controls.Add(this.linerPanel1);
			// 
			// pnlBottom
			// 
			this.pnlBottom.Location = new System.Drawing.Point(0, 1041);
			this.pnlBottom.Size = new System.Drawing.Size(1904, 0);
			// 
			// pnlMcSearch
			// 
			this.pnlMcSearch.AutoSize = true;
			this.pnlMcSearch.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink;
			this.pnlMcSearch.Controls.Add(this.pnlMcSelect);
			this.pnlMcSearch.Dock = System.Windows.Forms.DockStyle.Top;
			this.pnlMcSearch.Font = new System.Drawing.Font("MS UI Gothic", 11.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
			this.pnlMcSearch.Location = new System.Drawing.Point(6, 6);
			this.pnlMcSearch.Margin = new System.Windows.Forms.Padding(0);
			this.pnlMcSearch.Name = "pnlMcSearch";
			this.pnlMcSearch.Padding = new System.Windows.Forms.Padding(10, 32, 0, 0);
			this.pnlMcSearch.Size = new System.Drawing.Size(238, 92);
			this.pnlMcSearch.TabIndex = 79;
			this.pnlMcSearch.Text = "||設備||";
			this.pnlMcSearch.TitleCheckBoxVisible = false;
			this.pnlMcSearch.TitleChecked = true;
			// 
			// pnlMcSelect
			// 
			this.pnlMcSelect.Controls.Add(this.btnMcSelect);
			this.pnlMcSelect.Controls.Add(this.labelSelectedMc);
			this.pnlMcSelect.Dock = System.Windows.Forms.DockStyle.Top;
			this.pnlMcSelect.Location = new System.Drawing.Point(10, 32);
			this.pnlMcSelect.Margin = new System.Windows.Forms.Padding(4);
			this.pnlMcSelect.Name = "pnlMcSelect";
			this.pnlMcSelect.Size = new System.Drawing.Size(228, 60);
			this.pnlMcSelect.TabIndex = 3;
			this.pnlMcSelect.Visible = false;
			// 
			// btnMcSelect
			// 
			this.btnMcSelect.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("btnMcSelect.BackgroundImage")));
			this.btnMcSelect.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch;
			this.btnMcSelect.BackgroundSize = 0;
			this.btnMcSelect.DisabledImage = null;
			this.btnMcSelect.Dock = System.Windows.Forms.DockStyle.Right;
			this.btnMcSelect.EnabledImage = null;
			this.btnMcSelect.FillColor = System.Drawing.Color.Transparent;
			this.btnMcSelect.FillColor2 = System.Drawing.Color.Transparent;
			this.btnMcSelect.FlatAppearance.BorderSize = 0;
			this.btnMcSelect.Location = new System.Drawing.Point(68, 30);
			this.btnMcSelect.Margin = new System.Windows.Forms.Padding(4);
			this.btnMcSelect.Name = "btnMcSelect";
			this.btnMcSelect.Size = new System.Drawing.Size(160, 30);
			this.btnMcSelect.Style = Ralvero.Common.UI.ButtonStyle.Default;
			this.btnMcSelect.TabIndex = 0;
			this.btnMcSelect.Text = "||設備選択||";
			this.btnMcSelect.UseVisualStyleBackColor = true;
			this.btnMcSelect.Click += new System.EventHandler(this.btnMcSelect_Click);
			// 
			// labelSelectedMc
			// 
			this.labelSelectedMc.Dock = System.Windows.Forms.DockStyle.Top;
			this.labelSelectedMc.Location = new System.Drawing.Point(0, 0);
			this.labelSelectedMc.Margin = new System.Windows.Forms.Padding(4, 0, 4, 0);
			this.labelSelectedMc.Name = "labelSelectedMc";
			this.labelSelectedMc.Size = new System.Drawing.Size(228, 30);
			this.labelSelectedMc.TabIndex = 3;
			this.labelSelectedMc.Text = "||選択設備名||";
			this.labelSelectedMc.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
			// 
			// linerPanel1
			// 
			this.linerPanel1.Controls.Add(this.btnRefresh);
			this.linerPanel1.Dock = System.Windows.Forms.DockStyle.Bottom;
			this.linerPanel1.Header.FontSize = 0F;
			this.linerPanel1.Header.ForeColor = System.Drawing.SystemColors.ControlText;
			this.linerPanel1.Header.Padding = new System.Windows.Forms.Padding(0, 0, 4, 0);
			this.linerPanel1.Header.Text = "";
			this.linerPanel1.Header.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
			this.linerPanel1.Header.Visible = false;
			this.linerPanel1.Header.Width = 150;
			this.linerPanel1.Location = new System.Drawing.Point(0, 0);
			this.linerPanel1.Name = "linerPanel1";
			this.linerPanel1.Size = new System.Drawing.Size(250, 60);
			this.linerPanel1.TabIndex = 4;
			this.linerPanel1.UnderlineColor = System.Drawing.SystemColors.ControlDark;
			this.linerPanel1.UnderlineVisible = false;
			// 
			// btnRefresh
			// 
			this.btnRefresh.Anchor = System.Windows.Forms.AnchorStyles.None;
			this.btnRefresh.BackColor = System.Drawing.Color.Transparent;
			this.btnRefresh.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("btnRefresh.BackgroundImage")));
			this.btnRefresh.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch;
			this.btnRefresh.Font = new System.Drawing.Font("Meiryo UI", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
			this.linerPanel1.SetHorizontalDock(this.btnRefresh, Ralvero.Common.UI.LinerPanelHorizontalDock.Center);
			this.btnRefresh.Image = global::Ralvero.VALVARIO.OperationForecastPlugin.Properties.Resources.Refresh24;
			this.btnRefresh.Location = new System.Drawing.Point(-80, 5);
			this.btnRefresh.Margin = new System.Windows.Forms.Padding(4);
			this.btnRefresh.Name = "btnRefresh";
			this.btnRefresh.Size = new System.Drawing.Size(160, 50);
			this.btnRefresh.TabIndex = 2;
			this.btnRefresh.Text = "||更新||";
			this.linerPanel1.SetVerticalDock(this.btnRefresh, Ralvero.Common.UI.LinerPanelVerticalDock.Middle);
			this.btnRefresh.Click += new System.EventHandler(this.btnRefresh_Click);
			// 
			// editor
			// 
			this.editor.ConfigToCtl += new System.EventHandler(this.editor_ConfigToCtl);
			this.editor.CtlToConfig += new System.EventHandler(this.editor_CtlToConfig);
			this.editor.Validate += new System.EventHandler(this.editor_Validate);
			this.editor.AfterUpdate += new System.EventHandler(this.editor_AfterUpdate);
			// 
			// pnlMcStates
			// 
			this.pnlMcStates.BackColor = System.Drawing.SystemColors.Control;
			this.pnlMcStates.Controls.Add(this.pnlMcStateCtls);
			this.pnlMcStates.Controls.Add(this.panel1);
			this.pnlMcStates.Controls.Add(this.linerPanel2);
			this.pnlMcStates.Dock = System.Windows.Forms.DockStyle.Fill;
			this.pnlMcStates.Location = new System.Drawing.Point(0, 0);
			this.pnlMcStates.Name = "pnlMcStates";
			this.pnlMcStates.Size = new System.Drawing.Size(1644, 968);
			this.pnlMcStates.TabIndex = 13;
			// 
			// pnlMcStateCtls
			// 
			this.pnlMcStateCtls.AutoScroll = true;
			this.pnlMcStateCtls.BackColor = System.Drawing.Color.Transparent;
			this.pnlMcStateCtls.Controls.Add(this.mcStateCtl5);
			this.pnlMcStateCtls.Controls.Add(this.mcStateCtl4);
			this.pnlMcStateCtls.Controls.Add(this.mcStateCtl3);
			this.pnlMcStateCtls.Controls.Add(this.mcStateCtl2);
			this.pnlMcStateCtls.Controls.Add(this.mcStateCtl1);
			this.pnlMcStateCtls.Dock = System.Windows.Forms.DockStyle.Fill;
			this.pnlMcStateCtls.Location = new System.Drawing.Point(0, 90);
			this.pnlMcStateCtls.Name = "pnlMcStateCtls";
			this.pnlMcStateCtls.Size = new System.Drawing.Size(1644, 878);
			this.pnlMcStateCtls.TabIndex = 22;
			// 
			// mcStateCtl5
			// 
			this.mcStateCtl5.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink;
			this.mcStateCtl5.DataContext = null;
			this.mcStateCtl5.Dock = System.Windows.Forms.DockStyle.Top;
			this.mcStateCtl5.Font = new System.Drawing.Font("MS UI Gothic", 11.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
			this.mcStateCtl5.IsHeaderCtrl = false;
			this.mcStateCtl5.Location = new System.Drawing.Point(0, 360);
			this.mcStateCtl5.Margin = new System.Windows.Forms.Padding(0);
			this.mcStateCtl5.MinimumSize = new System.Drawing.Size(200, 0);
			this.mcStateCtl5.Name = "mcStateCtl5";
			this.mcStateCtl5.OrderNo = 0;
			this.mcStateCtl5.Size = new System.Drawing.Size(1644, 90);
			this.mcStateCtl5.TabIndex = 21;
			// 
			// mcStateCtl4
			// 
			this.mcStateCtl4.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink;
			this.mcStateCtl4.DataContext = null;
			this.mcStateCtl4.Dock = System.Windows.Forms.DockStyle.Top;
			this.mcStateCtl4.Font = new System.Drawing.Font("MS UI Gothic", 11.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
			this.mcStateCtl4.IsHeaderCtrl = false;
			this.mcStateCtl4.Location = new System.Drawing.Point(0, 270);
			this.mcStateCtl4.Margin = new System.Windows.Forms.Padding(0);
			this.mcStateCtl4.MinimumSize = new System.Drawing.Size(200, 0);
			this.mcStateCtl4.Name = "mcStateCtl4";
			this.mcStateCtl4.OrderNo = 0;
			this.mcStateCtl4.Size = new System.Drawing.Size(1644, 90);
			this.mcStateCtl4.TabIndex = 20;
			// 
			// mcStateCtl3
			// 
			this.mcStateCtl3.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink;
			this.mcStateCtl3.DataContext = null;
			this.mcStateCtl3.Dock = System.Windows.Forms.DockStyle.Top;
			this.mcStateCtl3.Font = new System.Drawing.Font("MS UI Gothic", 11.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
			this.mcStateCtl3.IsHeaderCtrl = false;
			this.mcStateCtl3.Location = new System.Drawing.Point(0, 180);
			this.mcStateCtl3.Margin = new System.Windows.Forms.Padding(0);
			this.mcStateCtl3.MinimumSize = new System.Drawing.Size(200, 0);
			this.mcStateCtl3.Name = "mcStateCtl3";
			this.mcStateCtl3.OrderNo = 0;
			this.mcStateCtl3.Size = new System.Drawing.Size(1644, 90);
			this.mcStateCtl3.TabIndex = 19;
			// 
			// mcStateCtl2
			// 
			this.mcStateCtl2.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink;
			this.mcStateCtl2.DataContext = null;
			this.mcStateCtl2.Dock = System.Windows.Forms.DockStyle.Top;
			this.mcStateCtl2.Font = new System.Drawing.Font("MS UI Gothic", 11.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
			this.mcStateCtl2.IsHeaderCtrl = false;
			this.mcStateCtl2.Location = new System.Drawing.Point(0, 90);
			this.mcStateCtl2.Margin = new System.Windows.Forms.Padding(0);
			this.mcStateCtl2.MinimumSize = new System.Drawing.Size(200, 0);
			this.mcStateCtl2.Name = "mcStateCtl2";
			this.mcStateCtl2.OrderNo = 0;
			this.mcStateCtl2.Size = new System.Drawing.Size(1644, 90);
			this.mcStateCtl2.TabIndex = 18;
			// 
			// mcStateCtl1
			// 
			this.mcStateCtl1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink;
			this.mcStateCtl1.DataContext = null;
			this.mcStateCtl1.Dock = System.Windows.Forms.DockStyle.Top;
			this.mcStateCtl1.Font = new System.Drawing.Font("MS UI Gothic", 11.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
			this.mcStateCtl1.IsHeaderCtrl = false;
			this.mcStateCtl1.Location = new System.Drawing.Point(0, 0);
			this.mcStateCtl1.Margin = new System.Windows.Forms.Padding(0);
			this.mcStateCtl1.MinimumSize = new System.Drawing.Size(200, 0);
			this.mcStateCtl1.Name = "mcStateCtl1";
			this.mcStateCtl1.OrderNo = 0;
			this.mcStateCtl1.Size = new System.Drawing.Size(1644, 90);
			this.mcStateCtl1.TabIndex = 17;
			// 
			// panel1
			// 
			this.panel1.AutoSize = true;
			this.panel1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink;
			this.panel1.Controls.Add(this.pnlHeader);
			this.panel1.Controls.Add(this.ctrlHeader);
			this.panel1.Dock = System.Windows.Forms.DockStyle.Top;
			this.panel1.Location = new System.Drawing.Point(0, 35);
			this.panel1.Name = "panel1";
			this.panel1.Size = new System.Drawing.Size(1644, 55);
			this.panel1.TabIndex = 23;
			// 
			// pnlHeader
			// 
			this.pnlHeader.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink;
			this.pnlHeader.Dock = System.Windows.Forms.DockStyle.Top;
			this.pnlHeader.Location = new System.Drawing.Point(0, 50);
			this.pnlHeader.Name = "pnlHeader";
			this.pnlHeader.Size = new System.Drawing.Size(1644, 5);
			this.pnlHeader.TabIndex = 24;
			// 
			// ctrlHeader
			// 
			this.ctrlHeader.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink;
			this.ctrlHeader.DataContext = null;
			this.ctrlHeader.Dock = System.Windows.Forms.DockStyle.Top;
			this.ctrlHeader.Font = new System.Drawing.Font("MS UI Gothic", 11.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
			this.ctrlHeader.IsHeaderCtrl = true;
			this.ctrlHeader.Location = new System.Drawing.Point(0, 0);
			this.ctrlHeader.Margin = new System.Windows.Forms.Padding(0);
			this.ctrlHeader.MinimumSize = new System.Drawing.Size(200, 0);
			this.ctrlHeader.Name = "ctrlHeader";
			this.ctrlHeader.OrderNo = 0;
			this.ctrlHeader.Size = new System.Drawing.Size(1644, 50);
			this.ctrlHeader.TabIndex = 22;
			// 
			// linerPanel2
			// 
			this.linerPanel2.Controls.Add(this.lpChartConfig);
			this.linerPanel2.Controls.Add(this.panel2);
			this.linerPanel2.Controls.Add(this.bolScheduleVisible);
			this.linerPanel2.Controls.Add(this.label1);
			this.linerPanel2.Dock = System.Windows.Forms.DockStyle.Top;
			this.linerPanel2.Header.FontSize = 0F;
			this.linerPanel2.Header.ForeColor = System.Drawing.SystemColors.ControlText;
			this.linerPanel2.Header.Padding = new System.Windows.Forms.Padding(0, 0, 4, 0);
			this.linerPanel2.Header.Text = "";
			this.linerPanel2.Header.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
			this.linerPanel2.Header.Visible = false;
			this.linerPanel2.Header.Width = 150;
			this.linerPanel2.Location = new System.Drawing.Point(0, 0);
			this.linerPanel2.Name = "linerPanel2";
			this.linerPanel2.Size = new System.Drawing.Size(1644, 35);
			this.linerPanel2.TabIndex = 22;
			this.linerPanel2.UnderlineColor = System.Drawing.SystemColors.ControlDark;
			this.linerPanel2.UnderlineVisible = false;
			// 
			// lpChartConfig
			// 
			this.lpChartConfig.Controls.Add(this.btnChartConfigUpdate);
			this.lpChartConfig.Controls.Add(this.label5);
			this.lpChartConfig.Controls.Add(this.numChartMax);
			this.lpChartConfig.Controls.Add(this.label4);
			this.lpChartConfig.Controls.Add(this.label3);
			this.lpChartConfig.Controls.Add(this.numChartMin);
			this.lpChartConfig.Controls.Add(this.label2);
			this.lpChartConfig.Header.FontSize = 0F;
			this.lpChartConfig.Header.ForeColor = System.Drawing.SystemColors.ControlText;
			this.lpChartConfig.Header.Padding = new System.Windows.Forms.Padding(0, 0, 4, 0);
			this.lpChartConfig.Header.Text = "";
			this.lpChartConfig.Header.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
			this.lpChartConfig.Header.Visible = false;
			this.lpChartConfig.Header.Width = 150;
			this.linerPanel2.SetHorizontalDock(this.lpChartConfig, Ralvero.Common.UI.LinerPanelHorizontalDock.Left);
			this.lpChartConfig.Location = new System.Drawing.Point(280, 0);
			this.lpChartConfig.Name = "lpChartConfig";
			this.lpChartConfig.Size = new System.Drawing.Size(488, 35);
			this.lpChartConfig.TabIndex = 2;
			this.lpChartConfig.UnderlineColor = System.Drawing.SystemColors.ControlDark;
			this.lpChartConfig.UnderlineVisible = false;
			this.linerPanel2.SetVerticalDock(this.lpChartConfig, Ralvero.Common.UI.LinerPanelVerticalDock.Top);
			// 
			// btnChartConfigUpdate
			// 
			this.btnChartConfigUpdate.AutoSize = true;
			this.btnChartConfigUpdate.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink;
			this.btnChartConfigUpdate.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("btnChartConfigUpdate.BackgroundImage")));
			this.btnChartConfigUpdate.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch;
			this.btnChartConfigUpdate.BackgroundSize = 0;
			this.btnChartConfigUpdate.DisabledImage = null;
			this.btnChartConfigUpdate.EnabledImage = null;
			this.btnChartConfigUpdate.FillColor = System.Drawing.Color.Transparent;
			this.btnChartConfigUpdate.FillColor2 = System.Drawing.Color.Transparent;
			this.btnChartConfigUpdate.Font = new System.Drawing.Font("MS UI Gothic", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
			this.lpChartConfig.SetHorizontalDock(this.btnChartConfigUpdate, Ralvero.Common.UI.LinerPanelHorizontalDock.Left);
			this.btnChartConfigUpdate.Location = new System.Drawing.Point(289, 2);
			this.btnChartConfigUpdate.MinimumSize = new System.Drawing.Size(0, 30);
			this.btnChartConfigUpdate.Name = "btnChartConfigUpdate";
			this.btnChartConfigUpdate.Size = new System.Drawing.Size(55, 30);
			this.btnChartConfigUpdate.Style = Ralvero.Common.UI.ButtonStyle.Default;
			this.btnChartConfigUpdate.TabIndex = 15;
			this.btnChartConfigUpdate.Text = "||更新||";
			this.btnChartConfigUpdate.UseVisualStyleBackColor = true;
			this.lpChartConfig.SetVerticalDock(this.btnChartConfigUpdate, Ralvero.Common.UI.LinerPanelVerticalDock.Middle);
			this.btnChartConfigUpdate.Click += new System.EventHandler(this.btnChartConfigUpdate_Click);
			// 
			// label5
			// 
			this.label5.AutoSize = true;
			this.label5.Font = new System.Drawing.Font("MS UI Gothic", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
			this.lpChartConfig.SetHorizontalDock(this.label5, Ralvero.Common.UI.LinerPanelHorizontalDock.Left);
			this.label5.Location = new System.Drawing.Point(231, 11);
			this.label5.Name = "label5";
			this.label5.Size = new System.Drawing.Size(58, 13);
			this.label5.TabIndex = 14;
			this.label5.Text = "||時間後||";
			this.lpChartConfig.SetVerticalDock(this.label5, Ralvero.Common.UI.LinerPanelVerticalDock.Middle);
			// 
			// numChartMax
			// 
			this.numChartMax.Font = new System.Drawing.Font("MS UI Gothic", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
			this.lpChartConfig.SetHorizontalDock(this.numChartMax, Ralvero.Common.UI.LinerPanelHorizontalDock.Left);
			this.numChartMax.Increment = new decimal(new int[] {
            0,
            0,
            0,
            0});
			this.numChartMax.Location = new System.Drawing.Point(196, 7);
			this.numChartMax.Name = "numChartMax";
			this.numChartMax.Size = new System.Drawing.Size(35, 20);
			this.numChartMax.TabIndex = 13;
			this.numChartMax.Text = "0";
			this.numChartMax.Value = new decimal(new int[] {
            0,
            0,
            0,
            0});
			this.lpChartConfig.SetVerticalDock(this.numChartMax, Ralvero.Common.UI.LinerPanelVerticalDock.Middle);
			this.numChartMax.Validated += new System.EventHandler(this.ctrl_change);
			// 
			// label4
			// 
			this.label4.AutoSize = true;
			this.label4.Font = new System.Drawing.Font("MS UI Gothic", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
			this.lpChartConfig.SetHorizontalDock(this.label4, Ralvero.Common.UI.LinerPanelHorizontalDock.Left);
			this.label4.Location = new System.Drawing.Point(164, 11);
			this.label4.Name = "label4";
			this.label4.Size = new System.Drawing.Size(32, 13);
			this.label4.TabIndex = 12;
			this.label4.Text = "||～||";
			this.lpChartConfig.SetVerticalDock(this.label4, Ralvero.Common.UI.LinerPanelVerticalDock.Middle);
			// 
			// label3
			// 
			this.label3.AutoSize = true;
			this.label3.Font = new System.Drawing.Font("MS UI Gothic", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
			this.lpChartConfig.SetHorizontalDock(this.label3, Ralvero.Common.UI.LinerPanelHorizontalDock.Left);
			this.label3.Location = new System.Drawing.Point(106, 11);
			this.label3.Name = "label3";
			this.label3.Size = new System.Drawing.Size(58, 13);
			this.label3.TabIndex = 11;
			this.label3.Text = "||時間前||";
			this.lpChartConfig.SetVerticalDock(this.label3, Ralvero.Common.UI.LinerPanelVerticalDock.Middle);
			// 
			// numChartMin
			// 
			this.numChartMin.Font = new System.Drawing.Font("MS UI Gothic", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
			this.lpChartConfig.SetHorizontalDock(this.numChartMin, Ralvero.Common.UI.LinerPanelHorizontalDock.Left);
			this.numChartMin.Increment = new decimal(new int[] {
            0,
            0,
            0,
            0});
			this.numChartMin.Location = new System.Drawing.Point(71, 7);
			this.numChartMin.Name = "numChartMin";
			this.numChartMin.Size = new System.Drawing.Size(35, 20);
			this.numChartMin.TabIndex = 10;
			this.numChartMin.Text = "0";
			this.numChartMin.Value = new decimal(new int[] {
            0,
            0,
            0,
            0});
			this.lpChartConfig.SetVerticalDock(this.numChartMin, Ralvero.Common.UI.LinerPanelVerticalDock.Middle);
			this.numChartMin.Validated += new System.EventHandler(this.ctrl_change);
			// 
			// label2
			// 
			this.label2.AutoSize = true;
			this.label2.Font = new System.Drawing.Font("MS UI Gothic", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
			this.lpChartConfig.SetHorizontalDock(this.label2, Ralvero.Common.UI.LinerPanelHorizontalDock.Left);
			this.label2.Location = new System.Drawing.Point(0, 11);
			this.label2.Name = "label2";
			this.label2.Size = new System.Drawing.Size(71, 13);
			this.label2.TabIndex = 1;
			this.label2.Text = "||表示範囲||";
			this.lpChartConfig.SetVerticalDock(this.label2, Ralvero.Common.UI.LinerPanelVerticalDock.Middle);
			// 
			// panel2
			// 
			this.linerPanel2.SetHorizontalDock(this.panel2, Ralvero.Common.UI.LinerPanelHorizontalDock.Left);
			this.panel2.Location = new System.Drawing.Point(270, 0);
			this.panel2.Name = "panel2";
			this.panel2.Size = new System.Drawing.Size(10, 35);
			this.panel2.TabIndex = 3;
			this.linerPanel2.SetVerticalDock(this.panel2, Ralvero.Common.UI.LinerPanelVerticalDock.Top);
			// 
			// bolScheduleVisible
			// 
			this.bolScheduleVisible.AutoSize = true;
			this.bolScheduleVisible.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink;
			this.bolScheduleVisible.FalseText = "||非表示||";
			this.linerPanel2.SetHorizontalDock(this.bolScheduleVisible, Ralvero.Common.UI.LinerPanelHorizontalDock.Left);
			this.bolScheduleVisible.IsVertical = false;
			this.bolScheduleVisible.Location = new System.Drawing.Point(100, 7);
			this.bolScheduleVisible.Name = "bolScheduleVisible";
			this.bolScheduleVisible.ReversArrange = false;
			this.bolScheduleVisible.Size = new System.Drawing.Size(170, 20);
			this.bolScheduleVisible.Style = Ralvero.Common.UI.BoolBoxStyle.Strict;
			this.bolScheduleVisible.TabIndex = 1;
			this.bolScheduleVisible.TrueText = "||表示||";
			this.bolScheduleVisible.Value = true;
			this.linerPanel2.SetVerticalDock(this.bolScheduleVisible, Ralvero.Common.UI.LinerPanelVerticalDock.Middle);
			this.bolScheduleVisible.ValueChanged += new System.EventHandler(this.ctrl_change);
			// 
			// label1
			// 
			this.linerPanel2.SetHorizontalDock(this.label1, Ralvero.Common.UI.LinerPanelHorizontalDock.Left);
			this.label1.ImageAlign = System.Drawing.ContentAlignment.TopLeft;
			this.label1.Location = new System.Drawing.Point(0, 0);
			this.label1.Name = "label1";
			this.label1.Size = new System.Drawing.Size(100, 35);
			this.label1.TabIndex = 0;
			this.label1.Text = "||スケジュール||";
			this.label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
			this.linerPanel2.SetVerticalDock(this.label1, Ralvero.Common.UI.LinerPanelVerticalDock.Top);
			// 
			// doubleBufferPanel
			// 
			this.doubleBufferPanel.CanChangeChildControlVisible = false;
			this.doubleBufferPanel.Controls.Add(this.pnlBase);
			this.doubleBufferPanel.Controls.Add(this.linerPanel3);
			this.doubleBufferPanel.Dock = System.Windows.Forms.DockStyle.Fill;
			this.doubleBufferPanel.Fixed = false;
			this.doubleBufferPanel.Location = new System.Drawing.Point(0, 0);
			this.doubleBufferPanel.Name = "doubleBufferPanel";
			this.doubleBufferPanel.Size = new System.Drawing.Size(1644, 1003);
			this.doubleBufferPanel.TabIndex = 22;
			// 
			// pnlBase
			// 
			this.pnlBase.Controls.Add(this.pnlMcStates);
			this.pnlBase.Controls.Add(this.pnlSchedule);
			this.pnlBase.Dock = System.Windows.Forms.DockStyle.Fill;
			this.pnlBase.Location = new System.Drawing.Point(0, 35);
			this.pnlBase.Name = "pnlBase";
			this.pnlBase.Size = new System.Drawing.Size(1644, 968);
			this.pnlBase.TabIndex = 22;
			// 
			// pnlSchedule
			// 
			this.pnlSchedule.Controls.Add(this.workScheduleCtrl);
			this.pnlSchedule.Dock = System.Windows.Forms.DockStyle.Fill;
			this.pnlSchedule.Location = new System.Drawing.Point(0, 0);
			this.pnlSchedule.Name = "pnlSchedule";
			this.pnlSchedule.Size = new System.Drawing.Size(1644, 968);
			this.pnlSchedule.TabIndex = 22;
			// 
			// workScheduleCtrl
			// 
			this.workScheduleCtrl.Dock = System.Windows.Forms.DockStyle.Fill;
			this.workScheduleCtrl.Location = new System.Drawing.Point(0, 0);
			this.workScheduleCtrl.Name = "workScheduleCtrl";
			this.workScheduleCtrl.Size = new System.Drawing.Size(1644, 968);
			this.workScheduleCtrl.TabIndex = 22;
			// 
			// linerPanel3
			// 
			this.linerPanel3.Controls.Add(this.bolForecastShow);
			this.linerPanel3.Controls.Add(this.label10);
			this.linerPanel3.Dock = System.Windows.Forms.DockStyle.Top;
			this.linerPanel3.Header.FontSize = 0F;
			this.linerPanel3.Header.ForeColor = System.Drawing.SystemColors.ControlText;
			this.linerPanel3.Header.Padding = new System.Windows.Forms.Padding(0, 0, 4, 0);
			this.linerPanel3.Header.Text = "";
			this.linerPanel3.Header.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
			this.linerPanel3.Header.Visible = false;
			this.linerPanel3.Header.Width = 150;
			this.linerPanel3.Location = new System.Drawing.Point(0, 0);
			this.linerPanel3.Name = "linerPanel3";
			this.linerPanel3.Size = new System.Drawing.Size(1644, 35);
			this.linerPanel3.TabIndex = 23;
			this.linerPanel3.UnderlineColor = System.Drawing.SystemColors.ControlDark;
			this.linerPanel3.UnderlineVisible = false;
			// 
			// bolForecastShow
			// 
			this.bolForecastShow.AutoSize = true;
			this.bolForecastShow.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink;
			this.bolForecastShow.FalseText = "||作業表||";
			this.linerPanel3.SetHorizontalDock(this.bolForecastShow, Ralvero.Common.UI.LinerPanelHorizontalDock.Left);
			this.bolForecastShow.IsVertical = false;
			this.bolForecastShow.Location = new System.Drawing.Point(100, 7);
			this.bolForecastShow.Name = "bolForecastShow";
			this.bolForecastShow.ReversArrange = false;
			this.bolForecastShow.Size = new System.Drawing.Size(202, 20);
			this.bolForecastShow.Style = Ralvero.Common.UI.BoolBoxStyle.Strict;
			this.bolForecastShow.TabIndex = 1;
			this.bolForecastShow.TrueText = "||順番予測||";
			this.bolForecastShow.Value = true;
			this.linerPanel3.SetVerticalDock(this.bolForecastShow, Ralvero.Common.UI.LinerPanelVerticalDock.Middle);
			this.bolForecastShow.ValueChanged += new System.EventHandler(this.ctrl_change);
			// 
			// label10
			// 
			this.linerPanel3.SetHorizontalDock(this.label10, Ralvero.Common.UI.LinerPanelHorizontalDock.Left);
			this.label10.Location = new System.Drawing.Point(0, 0);
			this.label10.Name = "label10";
			this.label10.Size = new System.Drawing.Size(100, 35);
			this.label10.TabIndex = 0;
			this.label10.Text = "||表示情報||";
			this.label10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
			this.linerPanel3.SetVerticalDock(this.label10, Ralvero.Common.UI.LinerPanelVerticalDock.Top);
			// 
			// editDashboardCtrl
			// 
			this.editDashboardCtrl.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink;
			this.editDashboardCtrl.Dock = System.Windows.Forms.DockStyle.Left;
			this.editDashboardCtrl.Location = new System.Drawing.Point(2, 2);
			this.editDashboardCtrl.Name = "editDashboardCtrl";
			this.editDashboardCtrl.Size = new System.Drawing.Size(40, 30);
			this.editDashboardCtrl.TabIndex = 0;
			this.editDashboardCtrl.EditDashboard += new System.EventHandler(this.editDashboardCtrl_EditDashboard);
			// 
			// OperationForecastForm
			// 
			this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None;
			this.ClientSize = new System.Drawing.Size(1904, 1041);
			this.ConfigTitleVisible = false;
			this.ConfigToolPanelVisible = false;
			this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
			this.Name = "OperationForecastForm";
			this.Text = "||干渉発生・作業順番予測||";
			this.FormClosed += new System.Windows.Forms.FormClosedEventHandler(this.Form_FormClosed);
			this.Load += new System.EventHandler(this.Form_Load);
			this.Shown += new System.EventHandler(this.Form_Shown);
			this.pnlConfig.ResumeLayout(false);
			this.pnlConfig.PerformLayout();
			this.pnlTool.ResumeLayout(false);
			this.pnlMain.ResumeLayout(false);
			this.pnlConfigTool.ResumeLayout(false);
			this.pnlMcSearch.ResumeLayout(false);
			this.pnlMcSearch.PerformLayout();
			this.pnlMcSelect.ResumeLayout(false);
			this.linerPanel1.ResumeLayout(false);
			this.pnlMcStates.ResumeLayout(false);
			this.pnlMcStates.PerformLayout();
			this.pnlMcStateCtls.ResumeLayout(false);
			this.panel1.ResumeLayout(false);
			this.linerPanel2.ResumeLayout(false);
			this.linerPanel2.PerformLayout();
			this.lpChartConfig.ResumeLayout(false);
			this.lpChartConfig.PerformLayout();
			this.doubleBufferPanel.ResumeLayout(false);
			this.pnlBase.ResumeLayout(false);
			this.pnlSchedule.ResumeLayout(false);
			this.linerPanel3.ResumeLayout(false);
			this.linerPanel3.PerformLayout();
			this.ResumeLayout(false);

		}

		#endregion
		private CheckablePanel pnlMcSearch;
		private Panel pnlMcSelect;
		private KmButton btnMcSelect;
		private Label labelSelectedMc;
		private LinerPanel linerPanel1;
		private PrimaryButton btnRefresh;
		private Editor editor;
		private Panel pnlMcStates;
		private McStateCtl mcStateCtl4;
		private McStateCtl mcStateCtl3;
		private McStateCtl mcStateCtl2;
		private McStateCtl mcStateCtl1;
		private McStateCtl mcStateCtl5;
		private DoubleBufferPanel doubleBufferPanel;
		private PanelEx pnlMcStateCtls;
		private McStateCtl ctrlHeader;
		private Panel panel1;
		private Panel pnlHeader;
		private LinerPanel linerPanel2;
		private BoolBox bolScheduleVisible;
		private Label label1;
		private LinerPanel lpChartConfig;
		private Label label2;
		private Panel panel2;
		private KmButton btnChartConfigUpdate;
		private Label label5;
		private NumericBox numChartMax;
		private Label label4;
		private Label label3;
		private NumericBox numChartMin;
		private LinerPanel linerPanel3;
		private BoolBox bolForecastShow;
		private Label label10;
		private Panel pnlBase;
		private Panel pnlSchedule;
		private WorkScheduleCtrl workScheduleCtrl;
		private EditDashboardCtrl editDashboardCtrl;
	}
}
