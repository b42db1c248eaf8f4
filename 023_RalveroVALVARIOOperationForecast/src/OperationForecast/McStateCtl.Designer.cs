using Ralvero.VALVARIO.OperationForecastPlugin.Schedules;

namespace Ralvero.VALVARIO.OperationForecastPlugin.OperationForecast
{
    partial class McStateCtl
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
            this.l1 = new Ralvero.Common.UI.LinerPanel();
            this.pnlMain = new Ralvero.Common.UI.PanelEx();
            this.tableLayoutPanel1 = new System.Windows.Forms.TableLayoutPanel();
            this.lm1 = new Ralvero.Common.UI.LinerPanel();
            this.btnManual = new System.Windows.Forms.Button();
            this.panel6 = new System.Windows.Forms.Panel();
            this.lblProcessInfo = new System.Windows.Forms.Label();
            this.lblProcessInfoHeader = new System.Windows.Forms.Label();
            this.panel5 = new Ralvero.Common.UI.LinerPanel();
            this.lblProcessTimeHeader = new System.Windows.Forms.Label();
            this.pnlGreen = new Ralvero.Common.UI.PanelEx();
            this.lg1 = new Ralvero.Common.UI.LinerPanel();
            this.lblNextProcessingTime_suf = new System.Windows.Forms.Label();
            this.lblNextProcessingTime = new System.Windows.Forms.Label();
            this.panel4 = new Ralvero.Common.UI.LinerPanel();
            this.pnlWorkingTime = new Ralvero.Common.UI.PanelEx();
            this.linerPanel2 = new Ralvero.Common.UI.LinerPanel();
            this.lbWorkingTime_suf = new System.Windows.Forms.Label();
            this.lbWorkingTime = new System.Windows.Forms.Label();
            this.lblWorkingTimeHeader = new System.Windows.Forms.Label();
            this.panel3 = new Ralvero.Common.UI.LinerPanel();
            this.pnlPauseReason = new Ralvero.Common.UI.PanelEx();
            this.linerPanel1 = new Ralvero.Common.UI.LinerPanel();
            this.lblPauseReason = new System.Windows.Forms.Label();
            this.lblPauseReasonHeader = new System.Windows.Forms.Label();
            this.panel2 = new Ralvero.Common.UI.LinerPanel();
            this.pnlRed = new Ralvero.Common.UI.PanelEx();
            this.lr1 = new Ralvero.Common.UI.LinerPanel();
            this.lblTimeToNextStop_suf = new System.Windows.Forms.Label();
            this.lblTimeToNextStop = new System.Windows.Forms.Label();
            this.lblPauseTimeHeader = new System.Windows.Forms.Label();
            this.panel1 = new System.Windows.Forms.Panel();
            this.lblMcName = new System.Windows.Forms.Label();
            this.lblMcHeader = new System.Windows.Forms.Label();
            this.picImg = new Ralvero.VALVARIO.KMLib.Controls.KmPictureBox();
            this.pnlMcStateColor = new Ralvero.Common.UI.PanelEx();
            this.lblOrderNo = new System.Windows.Forms.Label();
            this.p1 = new System.Windows.Forms.Panel();
            this.ctrlChart = new ScheduleChartCtrl();
            this.l1.SuspendLayout();
            this.pnlMain.SuspendLayout();
            this.tableLayoutPanel1.SuspendLayout();
            this.lm1.SuspendLayout();
            this.panel6.SuspendLayout();
            this.panel5.SuspendLayout();
            this.pnlGreen.SuspendLayout();
            this.lg1.SuspendLayout();
            this.panel4.SuspendLayout();
            this.pnlWorkingTime.SuspendLayout();
            this.linerPanel2.SuspendLayout();
            this.panel3.SuspendLayout();
            this.pnlPauseReason.SuspendLayout();
            this.linerPanel1.SuspendLayout();
            this.panel2.SuspendLayout();
            this.pnlRed.SuspendLayout();
            this.lr1.SuspendLayout();
            this.panel1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.picImg)).BeginInit();
            this.pnlMcStateColor.SuspendLayout();
            this.p1.SuspendLayout();
            this.SuspendLayout();
            // 
            // l1
            // 
            this.l1.Controls.Add(this.pnlMain);
            this.l1.Controls.Add(this.picImg);
            this.l1.Controls.Add(this.pnlMcStateColor);
            this.l1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.l1.Header.FontSize = 0F;
            this.l1.Header.ForeColor = System.Drawing.SystemColors.ControlText;
            this.l1.Header.Padding = new System.Windows.Forms.Padding(0, 0, 4, 0);
            this.l1.Header.Text = "";
            this.l1.Header.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.l1.Header.Visible = false;
            this.l1.Header.Width = 150;
            this.l1.Location = new System.Drawing.Point(10, 5);
            this.l1.Margin = new System.Windows.Forms.Padding(0);
            this.l1.Name = "l1";
            this.l1.Size = new System.Drawing.Size(1580, 65);
            this.l1.TabIndex = 13;
            this.l1.UnderlineColor = System.Drawing.SystemColors.ControlDark;
            this.l1.UnderlineVisible = false;
            // 
            // pnlMain
            // 
            this.pnlMain.AutoScrollControlIntoView = true;
            this.pnlMain.BackColor = System.Drawing.Color.Transparent;
            this.pnlMain.BorderColor = System.Drawing.Color.FromArgb(70, 77, 87);
            this.pnlMain.BorderStyle = System.Drawing.Drawing2D.DashStyle.Solid;
            this.pnlMain.BorderWidth = 1;
            this.pnlMain.Controls.Add(this.tableLayoutPanel1);
            this.pnlMain.Curvature = 12;
            this.pnlMain.Cutting = 0;
            this.pnlMain.FillColor = System.Drawing.Color.FromArgb(70, 77, 87);
            this.pnlMain.FillColor2 = System.Drawing.Color.FromArgb(70, 77, 87);
            this.pnlMain.FillColor2Position = 0.5F;
            this.pnlMain.FillColor3 = System.Drawing.Color.Empty;
            this.pnlMain.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal;
            this.l1.SetHorizontalDock(this.pnlMain, Ralvero.Common.UI.LinerPanelHorizontalDock.Fill);
            this.pnlMain.Location = new System.Drawing.Point(120, 0);
            this.pnlMain.MouseDownBackColor = System.Drawing.Color.Empty;
            this.pnlMain.MouseOverBackColor = System.Drawing.Color.Empty;
            this.pnlMain.MouseWheelEnabled = true;
            this.pnlMain.Name = "pnlMain";
            this.pnlMain.Padding = new System.Windows.Forms.Padding(5);
            this.pnlMain.SeparatorColor = System.Drawing.SystemColors.ControlDark;
            this.pnlMain.SeparatorWidth = 1;
            this.pnlMain.ShowHSeparator = false;
            this.pnlMain.ShowVSeparator = false;
            this.pnlMain.Size = new System.Drawing.Size(1460, 65);
            this.pnlMain.TabIndex = 1;
            this.pnlMain.UseCurvatureLeftBottom = false;
            this.pnlMain.UseCurvatureLeftTop = false;
            this.pnlMain.UseCurvatureRightBottom = true;
            this.pnlMain.UseCurvatureRightTop = true;
            this.pnlMain.UseCuttingLeftBottom = true;
            this.pnlMain.UseCuttingLeftTop = true;
            this.pnlMain.UseCuttingRightBottom = true;
            this.pnlMain.UseCuttingRightTop = true;
            this.l1.SetVerticalDock(this.pnlMain, Ralvero.Common.UI.LinerPanelVerticalDock.Fill);
            // 
            // tableLayoutPanel1
            // 
            this.tableLayoutPanel1.ColumnCount = 7;
            this.tableLayoutPanel1.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 230F));
            this.tableLayoutPanel1.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 170F));
            this.tableLayoutPanel1.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 170F));
            this.tableLayoutPanel1.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 170F));
            this.tableLayoutPanel1.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 170F));
            this.tableLayoutPanel1.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100F));
            this.tableLayoutPanel1.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 70F));
            this.tableLayoutPanel1.Controls.Add(this.lm1, 6, 0);
            this.tableLayoutPanel1.Controls.Add(this.panel6, 5, 0);
            this.tableLayoutPanel1.Controls.Add(this.panel5, 4, 0);
            this.tableLayoutPanel1.Controls.Add(this.panel4, 3, 0);
            this.tableLayoutPanel1.Controls.Add(this.panel3, 2, 0);
            this.tableLayoutPanel1.Controls.Add(this.panel2, 1, 0);
            this.tableLayoutPanel1.Controls.Add(this.panel1, 0, 0);
            this.tableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.tableLayoutPanel1.Location = new System.Drawing.Point(5, 5);
            this.tableLayoutPanel1.Name = "tableLayoutPanel1";
            this.tableLayoutPanel1.RowCount = 1;
            this.tableLayoutPanel1.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100F));
            this.tableLayoutPanel1.Size = new System.Drawing.Size(1450, 55);
            this.tableLayoutPanel1.TabIndex = 20;
            // 
            // lm1
            // 
            this.lm1.BackColor = System.Drawing.Color.FromArgb(70, 77, 87);
            this.lm1.Controls.Add(this.btnManual);
            this.lm1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.lm1.Header.FontSize = 0F;
            this.lm1.Header.ForeColor = System.Drawing.SystemColors.ControlText;
            this.lm1.Header.Padding = new System.Windows.Forms.Padding(0, 0, 4, 0);
            this.lm1.Header.Text = "";
            this.lm1.Header.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.lm1.Header.Visible = false;
            this.lm1.Header.Width = 150;
            this.lm1.Location = new System.Drawing.Point(1380, 0);
            this.lm1.Margin = new System.Windows.Forms.Padding(0);
            this.lm1.Name = "lm1";
            this.lm1.Size = new System.Drawing.Size(70, 55);
            this.lm1.TabIndex = 14;
            this.lm1.UnderlineColor = System.Drawing.SystemColors.ControlDark;
            this.lm1.UnderlineVisible = false;
            // 
            // btnManual
            // 
            this.btnManual.FlatAppearance.BorderSize = 0;
            this.btnManual.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
            this.lm1.SetHorizontalDock(this.btnManual, Ralvero.Common.UI.LinerPanelHorizontalDock.Fill);
            this.btnManual.Image = Ralvero.VALVARIO.OperationForecastPlugin.Properties.Resources.OperationManualImg40;
            this.btnManual.Location = new System.Drawing.Point(0, 0);
            this.btnManual.Name = "btnManual";
            this.btnManual.Size = new System.Drawing.Size(70, 55);
            this.btnManual.TabIndex = 20;
            this.btnManual.UseVisualStyleBackColor = true;
            this.lm1.SetVerticalDock(this.btnManual, Ralvero.Common.UI.LinerPanelVerticalDock.Fill);
            this.btnManual.Click += new System.EventHandler(this.imgManual_Click);
            // 
            // panel6
            // 
            this.panel6.Controls.Add(this.lblProcessInfo);
            this.panel6.Controls.Add(this.lblProcessInfoHeader);
            this.panel6.Dock = System.Windows.Forms.DockStyle.Fill;
            this.panel6.Location = new System.Drawing.Point(913, 3);
            this.panel6.Name = "panel6";
            this.panel6.Size = new System.Drawing.Size(464, 49);
            this.panel6.TabIndex = 5;
            // 
            // lblProcessInfo
            // 
            this.lblProcessInfo.Dock = System.Windows.Forms.DockStyle.Fill;
            this.lblProcessInfo.Font = new System.Drawing.Font("MS UI Gothic", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.lblProcessInfo.Location = new System.Drawing.Point(0, 0);
            this.lblProcessInfo.Name = "lblProcessInfo";
            this.lblProcessInfo.Padding = new System.Windows.Forms.Padding(0, 5, 0, 5);
            this.lblProcessInfo.Size = new System.Drawing.Size(464, 49);
            this.lblProcessInfo.TabIndex = 18;
            this.lblProcessInfo.Text = "||154-27-72430, LNC##, T0000||";
            this.lblProcessInfo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // lblProcessInfoHeader
            // 
            this.lblProcessInfoHeader.Dock = System.Windows.Forms.DockStyle.Fill;
            this.lblProcessInfoHeader.Font = new System.Drawing.Font("MS UI Gothic", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.lblProcessInfoHeader.Location = new System.Drawing.Point(0, 0);
            this.lblProcessInfoHeader.Name = "lblProcessInfoHeader";
            this.lblProcessInfoHeader.Size = new System.Drawing.Size(464, 49);
            this.lblProcessInfoHeader.TabIndex = 21;
            this.lblProcessInfoHeader.Text = "||工程情報||";
            this.lblProcessInfoHeader.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // panel5
            // 
            this.panel5.Controls.Add(this.lblProcessTimeHeader);
            this.panel5.Controls.Add(this.pnlGreen);
            this.panel5.Dock = System.Windows.Forms.DockStyle.Fill;
            this.panel5.Header.FontSize = 0F;
            this.panel5.Header.ForeColor = System.Drawing.SystemColors.ControlText;
            this.panel5.Header.Padding = new System.Windows.Forms.Padding(0, 0, 4, 0);
            this.panel5.Header.Text = "";
            this.panel5.Header.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.panel5.Header.Visible = false;
            this.panel5.Header.Width = 150;
            this.panel5.Location = new System.Drawing.Point(743, 3);
            this.panel5.Name = "panel5";
            this.panel5.Size = new System.Drawing.Size(164, 49);
            this.panel5.TabIndex = 4;
            this.panel5.UnderlineColor = System.Drawing.SystemColors.ControlDark;
            this.panel5.UnderlineVisible = false;
            // 
            // lblProcessTimeHeader
            // 
            this.lblProcessTimeHeader.Font = new System.Drawing.Font("MS UI Gothic", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.panel5.SetHorizontalDock(this.lblProcessTimeHeader, Ralvero.Common.UI.LinerPanelHorizontalDock.Fill);
            this.lblProcessTimeHeader.Location = new System.Drawing.Point(82, 0);
            this.lblProcessTimeHeader.Name = "lblProcessTimeHeader";
            this.lblProcessTimeHeader.Size = new System.Drawing.Size(82, 49);
            this.lblProcessTimeHeader.TabIndex = 20;
            this.lblProcessTimeHeader.Text = "||次の加工時間||";
            this.lblProcessTimeHeader.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            this.panel5.SetVerticalDock(this.lblProcessTimeHeader, Ralvero.Common.UI.LinerPanelVerticalDock.Fill);
            this.lblProcessTimeHeader.Visible = false;
            // 
            // pnlGreen
            // 
            this.pnlGreen.AutoScrollControlIntoView = true;
            this.pnlGreen.BackColor = System.Drawing.Color.Transparent;
            this.pnlGreen.BorderColor = System.Drawing.Color.Black;
            this.pnlGreen.BorderStyle = System.Drawing.Drawing2D.DashStyle.Solid;
            this.pnlGreen.BorderWidth = 1;
            this.pnlGreen.Controls.Add(this.lg1);
            this.pnlGreen.Curvature = 12;
            this.pnlGreen.Cutting = 0;
            this.pnlGreen.FillColor = System.Drawing.Color.Black;
            this.pnlGreen.FillColor2 = System.Drawing.Color.Black;
            this.pnlGreen.FillColor2Position = 0.5F;
            this.pnlGreen.FillColor3 = System.Drawing.Color.Empty;
            this.pnlGreen.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal;
            this.panel5.SetHorizontalDock(this.pnlGreen, Ralvero.Common.UI.LinerPanelHorizontalDock.Fill);
            this.pnlGreen.Location = new System.Drawing.Point(0, -1);
            this.pnlGreen.MaximumSize = new System.Drawing.Size(0, 50);
            this.pnlGreen.MouseDownBackColor = System.Drawing.Color.Empty;
            this.pnlGreen.MouseOverBackColor = System.Drawing.Color.Empty;
            this.pnlGreen.MouseWheelEnabled = true;
            this.pnlGreen.Name = "pnlGreen";
            this.pnlGreen.Padding = new System.Windows.Forms.Padding(4);
            this.pnlGreen.SeparatorColor = System.Drawing.SystemColors.ControlDark;
            this.pnlGreen.SeparatorWidth = 1;
            this.pnlGreen.ShowHSeparator = false;
            this.pnlGreen.ShowVSeparator = false;
            this.pnlGreen.Size = new System.Drawing.Size(82, 50);
            this.pnlGreen.TabIndex = 15;
            this.pnlGreen.UseCurvatureLeftBottom = true;
            this.pnlGreen.UseCurvatureLeftTop = true;
            this.pnlGreen.UseCurvatureRightBottom = true;
            this.pnlGreen.UseCurvatureRightTop = true;
            this.pnlGreen.UseCuttingLeftBottom = true;
            this.pnlGreen.UseCuttingLeftTop = true;
            this.pnlGreen.UseCuttingRightBottom = true;
            this.pnlGreen.UseCuttingRightTop = true;
            this.panel5.SetVerticalDock(this.pnlGreen, Ralvero.Common.UI.LinerPanelVerticalDock.Center);
            // 
            // lg1
            // 
            this.lg1.BackColor = System.Drawing.Color.Black;
            this.lg1.Controls.Add(this.lblNextProcessingTime_suf);
            this.lg1.Controls.Add(this.lblNextProcessingTime);
            this.lg1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.lg1.Header.FontSize = 0F;
            this.lg1.Header.ForeColor = System.Drawing.SystemColors.ControlText;
            this.lg1.Header.Padding = new System.Windows.Forms.Padding(0, 0, 4, 0);
            this.lg1.Header.Text = "";
            this.lg1.Header.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.lg1.Header.Visible = false;
            this.lg1.Header.Width = 150;
            this.lg1.Location = new System.Drawing.Point(4, 4);
            this.lg1.Margin = new System.Windows.Forms.Padding(0);
            this.lg1.Name = "lg1";
            this.lg1.Padding = new System.Windows.Forms.Padding(10);
            this.lg1.Size = new System.Drawing.Size(74, 42);
            this.lg1.TabIndex = 15;
            this.lg1.UnderlineColor = System.Drawing.SystemColors.ControlDark;
            this.lg1.UnderlineVisible = false;
            // 
            // lblNextProcessingTime_suf
            // 
            this.lblNextProcessingTime_suf.AutoSize = true;
            this.lblNextProcessingTime_suf.Font = new System.Drawing.Font("MS UI Gothic", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.lblNextProcessingTime_suf.ForeColor = System.Drawing.Color.FromArgb(27, 188, 155);
            this.lg1.SetHorizontalDock(this.lblNextProcessingTime_suf, Ralvero.Common.UI.LinerPanelHorizontalDock.Center);
            this.lblNextProcessingTime_suf.Location = new System.Drawing.Point(31, 13);
            this.lblNextProcessingTime_suf.Name = "lblNextProcessingTime_suf";
            this.lblNextProcessingTime_suf.Size = new System.Drawing.Size(39, 16);
            this.lblNextProcessingTime_suf.TabIndex = 6;
            this.lblNextProcessingTime_suf.Text = "||分||";
            this.lblNextProcessingTime_suf.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            this.lg1.SetVerticalDock(this.lblNextProcessingTime_suf, Ralvero.Common.UI.LinerPanelVerticalDock.Center);
            // 
            // lblNextProcessingTime
            // 
            this.lblNextProcessingTime.AutoSize = true;
            this.lblNextProcessingTime.Font = new System.Drawing.Font("MS UI Gothic", 21.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.lblNextProcessingTime.ForeColor = System.Drawing.Color.FromArgb(27, 188, 155);
            this.lg1.SetHorizontalDock(this.lblNextProcessingTime, Ralvero.Common.UI.LinerPanelHorizontalDock.Center);
            this.lblNextProcessingTime.Location = new System.Drawing.Point(-6, 7);
            this.lblNextProcessingTime.Name = "lblNextProcessingTime";
            this.lblNextProcessingTime.Size = new System.Drawing.Size(58, 29);
            this.lblNextProcessingTime.TabIndex = 5;
            this.lblNextProcessingTime.Text = "000";
            this.lblNextProcessingTime.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            this.lg1.SetVerticalDock(this.lblNextProcessingTime, Ralvero.Common.UI.LinerPanelVerticalDock.Center);
            // 
            // panel4
            // 
            this.panel4.Controls.Add(this.pnlWorkingTime);
            this.panel4.Controls.Add(this.lblWorkingTimeHeader);
            this.panel4.Dock = System.Windows.Forms.DockStyle.Fill;
            this.panel4.Header.FontSize = 0F;
            this.panel4.Header.ForeColor = System.Drawing.SystemColors.ControlText;
            this.panel4.Header.Padding = new System.Windows.Forms.Padding(0, 0, 4, 0);
            this.panel4.Header.Text = "";
            this.panel4.Header.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.panel4.Header.Visible = false;
            this.panel4.Header.Width = 150;
            this.panel4.Location = new System.Drawing.Point(573, 3);
            this.panel4.Name = "panel4";
            this.panel4.Size = new System.Drawing.Size(164, 49);
            this.panel4.TabIndex = 3;
            this.panel4.UnderlineColor = System.Drawing.SystemColors.ControlDark;
            this.panel4.UnderlineVisible = false;
            // 
            // pnlWorkingTime
            // 
            this.pnlWorkingTime.AutoScrollControlIntoView = true;
            this.pnlWorkingTime.BackColor = System.Drawing.Color.Transparent;
            this.pnlWorkingTime.BorderColor = System.Drawing.Color.Black;
            this.pnlWorkingTime.BorderStyle = System.Drawing.Drawing2D.DashStyle.Solid;
            this.pnlWorkingTime.BorderWidth = 1;
            this.pnlWorkingTime.Controls.Add(this.linerPanel2);
            this.pnlWorkingTime.Curvature = 12;
            this.pnlWorkingTime.Cutting = 0;
            this.pnlWorkingTime.FillColor = System.Drawing.Color.Black;
            this.pnlWorkingTime.FillColor2 = System.Drawing.Color.Black;
            this.pnlWorkingTime.FillColor2Position = 0.5F;
            this.pnlWorkingTime.FillColor3 = System.Drawing.Color.Empty;
            this.pnlWorkingTime.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal;
            this.panel4.SetHorizontalDock(this.pnlWorkingTime, Ralvero.Common.UI.LinerPanelHorizontalDock.Fill);
            this.pnlWorkingTime.Location = new System.Drawing.Point(82, -1);
            this.pnlWorkingTime.MaximumSize = new System.Drawing.Size(0, 50);
            this.pnlWorkingTime.MouseDownBackColor = System.Drawing.Color.Empty;
            this.pnlWorkingTime.MouseOverBackColor = System.Drawing.Color.Empty;
            this.pnlWorkingTime.MouseWheelEnabled = true;
            this.pnlWorkingTime.Name = "pnlWorkingTime";
            this.pnlWorkingTime.Padding = new System.Windows.Forms.Padding(4);
            this.pnlWorkingTime.SeparatorColor = System.Drawing.SystemColors.ControlDark;
            this.pnlWorkingTime.SeparatorWidth = 1;
            this.pnlWorkingTime.ShowHSeparator = false;
            this.pnlWorkingTime.ShowVSeparator = false;
            this.pnlWorkingTime.Size = new System.Drawing.Size(82, 50);
            this.pnlWorkingTime.TabIndex = 16;
            this.pnlWorkingTime.UseCurvatureLeftBottom = true;
            this.pnlWorkingTime.UseCurvatureLeftTop = true;
            this.pnlWorkingTime.UseCurvatureRightBottom = true;
            this.pnlWorkingTime.UseCurvatureRightTop = true;
            this.pnlWorkingTime.UseCuttingLeftBottom = true;
            this.pnlWorkingTime.UseCuttingLeftTop = true;
            this.pnlWorkingTime.UseCuttingRightBottom = true;
            this.pnlWorkingTime.UseCuttingRightTop = true;
            this.panel4.SetVerticalDock(this.pnlWorkingTime, Ralvero.Common.UI.LinerPanelVerticalDock.Center);
            // 
            // linerPanel2
            // 
            this.linerPanel2.BackColor = System.Drawing.Color.Black;
            this.linerPanel2.Controls.Add(this.lbWorkingTime_suf);
            this.linerPanel2.Controls.Add(this.lbWorkingTime);
            this.linerPanel2.Dock = System.Windows.Forms.DockStyle.Fill;
            this.linerPanel2.Header.FontSize = 0F;
            this.linerPanel2.Header.ForeColor = System.Drawing.SystemColors.ControlText;
            this.linerPanel2.Header.Padding = new System.Windows.Forms.Padding(0, 0, 4, 0);
            this.linerPanel2.Header.Text = "";
            this.linerPanel2.Header.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.linerPanel2.Header.Visible = false;
            this.linerPanel2.Header.Width = 150;
            this.linerPanel2.Location = new System.Drawing.Point(4, 4);
            this.linerPanel2.Margin = new System.Windows.Forms.Padding(0);
            this.linerPanel2.Name = "linerPanel2";
            this.linerPanel2.Padding = new System.Windows.Forms.Padding(10);
            this.linerPanel2.Size = new System.Drawing.Size(74, 42);
            this.linerPanel2.TabIndex = 15;
            this.linerPanel2.UnderlineColor = System.Drawing.SystemColors.ControlDark;
            this.linerPanel2.UnderlineVisible = false;
            // 
            // lbWorkingTime_suf
            // 
            this.lbWorkingTime_suf.AutoSize = true;
            this.lbWorkingTime_suf.Font = new System.Drawing.Font("MS UI Gothic", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.lbWorkingTime_suf.ForeColor = System.Drawing.Color.FromArgb(119, 200, 253);
            this.linerPanel2.SetHorizontalDock(this.lbWorkingTime_suf, Ralvero.Common.UI.LinerPanelHorizontalDock.Center);
            this.lbWorkingTime_suf.Location = new System.Drawing.Point(31, 13);
            this.lbWorkingTime_suf.Name = "lbWorkingTime_suf";
            this.lbWorkingTime_suf.Size = new System.Drawing.Size(39, 16);
            this.lbWorkingTime_suf.TabIndex = 6;
            this.lbWorkingTime_suf.Text = "||分||";
            this.lbWorkingTime_suf.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            this.linerPanel2.SetVerticalDock(this.lbWorkingTime_suf, Ralvero.Common.UI.LinerPanelVerticalDock.Center);
            // 
            // lbWorkingTime
            // 
            this.lbWorkingTime.AutoSize = true;
            this.lbWorkingTime.Font = new System.Drawing.Font("MS UI Gothic", 21.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.lbWorkingTime.ForeColor = System.Drawing.Color.FromArgb(119, 200, 253);
            this.linerPanel2.SetHorizontalDock(this.lbWorkingTime, Ralvero.Common.UI.LinerPanelHorizontalDock.Center);
            this.lbWorkingTime.Location = new System.Drawing.Point(-6, 7);
            this.lbWorkingTime.Name = "lbWorkingTime";
            this.lbWorkingTime.Size = new System.Drawing.Size(58, 29);
            this.lbWorkingTime.TabIndex = 5;
            this.lbWorkingTime.Text = "000";
            this.lbWorkingTime.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            this.linerPanel2.SetVerticalDock(this.lbWorkingTime, Ralvero.Common.UI.LinerPanelVerticalDock.Center);
            // 
            // lblWorkingTimeHeader
            // 
            this.lblWorkingTimeHeader.Font = new System.Drawing.Font("MS UI Gothic", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.panel4.SetHorizontalDock(this.lblWorkingTimeHeader, Ralvero.Common.UI.LinerPanelHorizontalDock.Fill);
            this.lblWorkingTimeHeader.Location = new System.Drawing.Point(0, 0);
            this.lblWorkingTimeHeader.Name = "lblWorkingTimeHeader";
            this.lblWorkingTimeHeader.Size = new System.Drawing.Size(82, 49);
            this.lblWorkingTimeHeader.TabIndex = 19;
            this.lblWorkingTimeHeader.Text = "||作業想定時間||";
            this.lblWorkingTimeHeader.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            this.panel4.SetVerticalDock(this.lblWorkingTimeHeader, Ralvero.Common.UI.LinerPanelVerticalDock.Fill);
            // 
            // panel3
            // 
            this.panel3.Controls.Add(this.pnlPauseReason);
            this.panel3.Controls.Add(this.lblPauseReasonHeader);
            this.panel3.Dock = System.Windows.Forms.DockStyle.Fill;
            this.panel3.Header.FontSize = 0F;
            this.panel3.Header.ForeColor = System.Drawing.SystemColors.ControlText;
            this.panel3.Header.Padding = new System.Windows.Forms.Padding(0, 0, 4, 0);
            this.panel3.Header.Text = "";
            this.panel3.Header.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.panel3.Header.Visible = false;
            this.panel3.Header.Width = 150;
            this.panel3.Location = new System.Drawing.Point(403, 3);
            this.panel3.Name = "panel3";
            this.panel3.Size = new System.Drawing.Size(164, 49);
            this.panel3.TabIndex = 2;
            this.panel3.UnderlineColor = System.Drawing.SystemColors.ControlDark;
            this.panel3.UnderlineVisible = false;
            // 
            // pnlPauseReason
            // 
            this.pnlPauseReason.AutoScrollControlIntoView = true;
            this.pnlPauseReason.BackColor = System.Drawing.Color.Transparent;
            this.pnlPauseReason.BorderColor = System.Drawing.Color.Black;
            this.pnlPauseReason.BorderStyle = System.Drawing.Drawing2D.DashStyle.Solid;
            this.pnlPauseReason.BorderWidth = 1;
            this.pnlPauseReason.Controls.Add(this.linerPanel1);
            this.pnlPauseReason.Curvature = 12;
            this.pnlPauseReason.Cutting = 0;
            this.pnlPauseReason.FillColor = System.Drawing.Color.Black;
            this.pnlPauseReason.FillColor2 = System.Drawing.Color.Black;
            this.pnlPauseReason.FillColor2Position = 0.5F;
            this.pnlPauseReason.FillColor3 = System.Drawing.Color.Empty;
            this.pnlPauseReason.Font = new System.Drawing.Font("MS UI Gothic", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.pnlPauseReason.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal;
            this.panel3.SetHorizontalDock(this.pnlPauseReason, Ralvero.Common.UI.LinerPanelHorizontalDock.Fill);
            this.pnlPauseReason.Location = new System.Drawing.Point(82, -1);
            this.pnlPauseReason.MaximumSize = new System.Drawing.Size(0, 50);
            this.pnlPauseReason.MouseDownBackColor = System.Drawing.Color.Empty;
            this.pnlPauseReason.MouseOverBackColor = System.Drawing.Color.Empty;
            this.pnlPauseReason.MouseWheelEnabled = true;
            this.pnlPauseReason.Name = "pnlPauseReason";
            this.pnlPauseReason.Padding = new System.Windows.Forms.Padding(4);
            this.pnlPauseReason.SeparatorColor = System.Drawing.SystemColors.ControlDark;
            this.pnlPauseReason.SeparatorWidth = 1;
            this.pnlPauseReason.ShowHSeparator = false;
            this.pnlPauseReason.ShowVSeparator = false;
            this.pnlPauseReason.Size = new System.Drawing.Size(82, 50);
            this.pnlPauseReason.TabIndex = 17;
            this.pnlPauseReason.UseCurvatureLeftBottom = true;
            this.pnlPauseReason.UseCurvatureLeftTop = true;
            this.pnlPauseReason.UseCurvatureRightBottom = true;
            this.pnlPauseReason.UseCurvatureRightTop = true;
            this.pnlPauseReason.UseCuttingLeftBottom = true;
            this.pnlPauseReason.UseCuttingLeftTop = true;
            this.pnlPauseReason.UseCuttingRightBottom = true;
            this.pnlPauseReason.UseCuttingRightTop = true;
            this.panel3.SetVerticalDock(this.pnlPauseReason, Ralvero.Common.UI.LinerPanelVerticalDock.Center);
            // 
            // linerPanel1
            // 
            this.linerPanel1.BackColor = System.Drawing.Color.Black;
            this.linerPanel1.Controls.Add(this.lblPauseReason);
            this.linerPanel1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.linerPanel1.Header.FontSize = 0F;
            this.linerPanel1.Header.ForeColor = System.Drawing.SystemColors.ControlText;
            this.linerPanel1.Header.Padding = new System.Windows.Forms.Padding(0, 0, 4, 0);
            this.linerPanel1.Header.Text = "";
            this.linerPanel1.Header.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.linerPanel1.Header.Visible = false;
            this.linerPanel1.Header.Width = 150;
            this.linerPanel1.Location = new System.Drawing.Point(4, 4);
            this.linerPanel1.Margin = new System.Windows.Forms.Padding(0);
            this.linerPanel1.Name = "linerPanel1";
            this.linerPanel1.Size = new System.Drawing.Size(74, 42);
            this.linerPanel1.TabIndex = 15;
            this.linerPanel1.UnderlineColor = System.Drawing.SystemColors.ControlDark;
            this.linerPanel1.UnderlineVisible = false;
            // 
            // lblPauseReason
            // 
            this.lblPauseReason.Font = new System.Drawing.Font("MS UI Gothic", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.lblPauseReason.ForeColor = System.Drawing.Color.FromArgb(231, 78, 62);
            this.linerPanel1.SetHorizontalDock(this.lblPauseReason, Ralvero.Common.UI.LinerPanelHorizontalDock.Fill);
            this.lblPauseReason.Location = new System.Drawing.Point(0, 0);
            this.lblPauseReason.Name = "lblPauseReason";
            this.lblPauseReason.Size = new System.Drawing.Size(74, 42);
            this.lblPauseReason.TabIndex = 6;
            this.lblPauseReason.Text = "**";
            this.lblPauseReason.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            this.linerPanel1.SetVerticalDock(this.lblPauseReason, Ralvero.Common.UI.LinerPanelVerticalDock.Fill);
            // 
            // lblPauseReasonHeader
            // 
            this.lblPauseReasonHeader.Font = new System.Drawing.Font("MS UI Gothic", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.panel3.SetHorizontalDock(this.lblPauseReasonHeader, Ralvero.Common.UI.LinerPanelHorizontalDock.Fill);
            this.lblPauseReasonHeader.Location = new System.Drawing.Point(0, 0);
            this.lblPauseReasonHeader.Name = "lblPauseReasonHeader";
            this.lblPauseReasonHeader.Size = new System.Drawing.Size(82, 49);
            this.lblPauseReasonHeader.TabIndex = 18;
            this.lblPauseReasonHeader.Text = "||作業内容||";
            this.lblPauseReasonHeader.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            this.panel3.SetVerticalDock(this.lblPauseReasonHeader, Ralvero.Common.UI.LinerPanelVerticalDock.Fill);
            // 
            // panel2
            // 
            this.panel2.Controls.Add(this.pnlRed);
            this.panel2.Controls.Add(this.lblPauseTimeHeader);
            this.panel2.Dock = System.Windows.Forms.DockStyle.Fill;
            this.panel2.Header.FontSize = 0F;
            this.panel2.Header.ForeColor = System.Drawing.SystemColors.ControlText;
            this.panel2.Header.Padding = new System.Windows.Forms.Padding(0, 0, 4, 0);
            this.panel2.Header.Text = "";
            this.panel2.Header.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.panel2.Header.Visible = false;
            this.panel2.Header.Width = 150;
            this.panel2.Location = new System.Drawing.Point(233, 3);
            this.panel2.Name = "panel2";
            this.panel2.Size = new System.Drawing.Size(164, 49);
            this.panel2.TabIndex = 1;
            this.panel2.UnderlineColor = System.Drawing.SystemColors.ControlDark;
            this.panel2.UnderlineVisible = false;
            // 
            // pnlRed
            // 
            this.pnlRed.AutoScrollControlIntoView = true;
            this.pnlRed.BackColor = System.Drawing.Color.Transparent;
            this.pnlRed.BorderColor = System.Drawing.Color.Black;
            this.pnlRed.BorderStyle = System.Drawing.Drawing2D.DashStyle.Solid;
            this.pnlRed.BorderWidth = 1;
            this.pnlRed.Controls.Add(this.lr1);
            this.pnlRed.Curvature = 12;
            this.pnlRed.Cutting = 0;
            this.pnlRed.FillColor = System.Drawing.Color.Black;
            this.pnlRed.FillColor2 = System.Drawing.Color.Black;
            this.pnlRed.FillColor2Position = 0.5F;
            this.pnlRed.FillColor3 = System.Drawing.Color.Empty;
            this.pnlRed.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal;
            this.panel2.SetHorizontalDock(this.pnlRed, Ralvero.Common.UI.LinerPanelHorizontalDock.Fill);
            this.pnlRed.Location = new System.Drawing.Point(82, -1);
            this.pnlRed.MaximumSize = new System.Drawing.Size(0, 50);
            this.pnlRed.MouseDownBackColor = System.Drawing.Color.Empty;
            this.pnlRed.MouseOverBackColor = System.Drawing.Color.Empty;
            this.pnlRed.MouseWheelEnabled = true;
            this.pnlRed.Name = "pnlRed";
            this.pnlRed.Padding = new System.Windows.Forms.Padding(4);
            this.pnlRed.SeparatorColor = System.Drawing.SystemColors.ControlDark;
            this.pnlRed.SeparatorWidth = 1;
            this.pnlRed.ShowHSeparator = false;
            this.pnlRed.ShowVSeparator = false;
            this.pnlRed.Size = new System.Drawing.Size(82, 50);
            this.pnlRed.TabIndex = 16;
            this.pnlRed.UseCurvatureLeftBottom = true;
            this.pnlRed.UseCurvatureLeftTop = true;
            this.pnlRed.UseCurvatureRightBottom = true;
            this.pnlRed.UseCurvatureRightTop = true;
            this.pnlRed.UseCuttingLeftBottom = true;
            this.pnlRed.UseCuttingLeftTop = true;
            this.pnlRed.UseCuttingRightBottom = true;
            this.pnlRed.UseCuttingRightTop = true;
            this.panel2.SetVerticalDock(this.pnlRed, Ralvero.Common.UI.LinerPanelVerticalDock.Center);
            // 
            // lr1
            // 
            this.lr1.BackColor = System.Drawing.Color.Black;
            this.lr1.Controls.Add(this.lblTimeToNextStop_suf);
            this.lr1.Controls.Add(this.lblTimeToNextStop);
            this.lr1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.lr1.Header.FontSize = 0F;
            this.lr1.Header.ForeColor = System.Drawing.SystemColors.ControlText;
            this.lr1.Header.Padding = new System.Windows.Forms.Padding(0, 0, 4, 0);
            this.lr1.Header.Text = "";
            this.lr1.Header.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.lr1.Header.Visible = false;
            this.lr1.Header.Width = 150;
            this.lr1.Location = new System.Drawing.Point(4, 4);
            this.lr1.Margin = new System.Windows.Forms.Padding(0);
            this.lr1.Name = "lr1";
            this.lr1.Padding = new System.Windows.Forms.Padding(10);
            this.lr1.Size = new System.Drawing.Size(74, 42);
            this.lr1.TabIndex = 15;
            this.lr1.UnderlineColor = System.Drawing.SystemColors.ControlDark;
            this.lr1.UnderlineVisible = false;
            // 
            // lblTimeToNextStop_suf
            // 
            this.lblTimeToNextStop_suf.AutoSize = true;
            this.lblTimeToNextStop_suf.Font = new System.Drawing.Font("MS UI Gothic", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.lblTimeToNextStop_suf.ForeColor = System.Drawing.Color.FromArgb(231, 78, 62);
            this.lr1.SetHorizontalDock(this.lblTimeToNextStop_suf, Ralvero.Common.UI.LinerPanelHorizontalDock.Center);
            this.lblTimeToNextStop_suf.Location = new System.Drawing.Point(31, 13);
            this.lblTimeToNextStop_suf.Name = "lblTimeToNextStop_suf";
            this.lblTimeToNextStop_suf.Size = new System.Drawing.Size(39, 16);
            this.lblTimeToNextStop_suf.TabIndex = 6;
            this.lblTimeToNextStop_suf.Text = "||分||";
            this.lblTimeToNextStop_suf.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            this.lr1.SetVerticalDock(this.lblTimeToNextStop_suf, Ralvero.Common.UI.LinerPanelVerticalDock.Center);
            // 
            // lblTimeToNextStop
            // 
            this.lblTimeToNextStop.AutoSize = true;
            this.lblTimeToNextStop.Font = new System.Drawing.Font("MS UI Gothic", 21.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.lblTimeToNextStop.ForeColor = System.Drawing.Color.FromArgb(231, 78, 62);
            this.lr1.SetHorizontalDock(this.lblTimeToNextStop, Ralvero.Common.UI.LinerPanelHorizontalDock.Center);
            this.lblTimeToNextStop.Location = new System.Drawing.Point(-6, 7);
            this.lblTimeToNextStop.Name = "lblTimeToNextStop";
            this.lblTimeToNextStop.Size = new System.Drawing.Size(58, 29);
            this.lblTimeToNextStop.TabIndex = 5;
            this.lblTimeToNextStop.Text = "000";
            this.lblTimeToNextStop.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            this.lr1.SetVerticalDock(this.lblTimeToNextStop, Ralvero.Common.UI.LinerPanelVerticalDock.Center);
            // 
            // lblPauseTimeHeader
            // 
            this.lblPauseTimeHeader.Font = new System.Drawing.Font("MS UI Gothic", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.panel2.SetHorizontalDock(this.lblPauseTimeHeader, Ralvero.Common.UI.LinerPanelHorizontalDock.Fill);
            this.lblPauseTimeHeader.Location = new System.Drawing.Point(0, -8);
            this.lblPauseTimeHeader.Name = "lblPauseTimeHeader";
            this.lblPauseTimeHeader.Size = new System.Drawing.Size(82, 64);
            this.lblPauseTimeHeader.TabIndex = 17;
            this.lblPauseTimeHeader.Text = "||停止までの時間||";
            this.lblPauseTimeHeader.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            this.panel2.SetVerticalDock(this.lblPauseTimeHeader, Ralvero.Common.UI.LinerPanelVerticalDock.Center);
            // 
            // panel1
            // 
            this.panel1.Controls.Add(this.lblMcName);
            this.panel1.Controls.Add(this.lblMcHeader);
            this.panel1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.panel1.Location = new System.Drawing.Point(3, 3);
            this.panel1.Name = "panel1";
            this.panel1.Padding = new System.Windows.Forms.Padding(1);
            this.panel1.Size = new System.Drawing.Size(224, 49);
            this.panel1.TabIndex = 1;
            // 
            // lblMcName
            // 
            this.lblMcName.Dock = System.Windows.Forms.DockStyle.Fill;
            this.lblMcName.Font = new System.Drawing.Font("MS UI Gothic", 20.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.lblMcName.Location = new System.Drawing.Point(1, 1);
            this.lblMcName.MinimumSize = new System.Drawing.Size(330, 0);
            this.lblMcName.Name = "lblMcName";
            this.lblMcName.Size = new System.Drawing.Size(330, 47);
            this.lblMcName.TabIndex = 10;
            this.lblMcName.Text = "||設備名AAA||";
            this.lblMcName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // lblMcHeader
            // 
            this.lblMcHeader.Dock = System.Windows.Forms.DockStyle.Fill;
            this.lblMcHeader.Font = new System.Drawing.Font("MS UI Gothic", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.lblMcHeader.Location = new System.Drawing.Point(1, 1);
            this.lblMcHeader.MinimumSize = new System.Drawing.Size(330, 0);
            this.lblMcHeader.Name = "lblMcHeader";
            this.lblMcHeader.Size = new System.Drawing.Size(330, 47);
            this.lblMcHeader.TabIndex = 11;
            this.lblMcHeader.Text = "||設備名||";
            this.lblMcHeader.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // picImg
            // 
            this.picImg.BackColor = System.Drawing.Color.White;
            this.picImg.DarkModeImageInvert = true;
            this.l1.SetHorizontalDock(this.picImg, Ralvero.Common.UI.LinerPanelHorizontalDock.Left);
            this.picImg.Image = Ralvero.VALVARIO.OperationForecastPlugin.Properties.Resources.Mc;
            this.picImg.InitialImage = Ralvero.VALVARIO.OperationForecastPlugin.Properties.Resources.Mc;
            this.picImg.Location = new System.Drawing.Point(40, 0);
            this.picImg.Name = "picImg";
            this.picImg.Size = new System.Drawing.Size(80, 65);
            this.picImg.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom;
            this.picImg.TabIndex = 7;
            this.picImg.TabStop = false;
            this.l1.SetVerticalDock(this.picImg, Ralvero.Common.UI.LinerPanelVerticalDock.Fill);
            // 
            // pnlMcStateColor
            // 
            this.pnlMcStateColor.AutoScrollControlIntoView = true;
            this.pnlMcStateColor.BackColor = System.Drawing.Color.Transparent;
            this.pnlMcStateColor.BorderColor = System.Drawing.Color.FromArgb(70, 77, 87);
            this.pnlMcStateColor.BorderStyle = System.Drawing.Drawing2D.DashStyle.Solid;
            this.pnlMcStateColor.BorderWidth = 1;
            this.pnlMcStateColor.Controls.Add(this.lblOrderNo);
            this.pnlMcStateColor.Curvature = 12;
            this.pnlMcStateColor.Cutting = 0;
            this.pnlMcStateColor.FillColor = System.Drawing.Color.Gray;
            this.pnlMcStateColor.FillColor2 = System.Drawing.Color.Gray;
            this.pnlMcStateColor.FillColor2Position = 0.5F;
            this.pnlMcStateColor.FillColor3 = System.Drawing.Color.Empty;
            this.pnlMcStateColor.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal;
            this.l1.SetHorizontalDock(this.pnlMcStateColor, Ralvero.Common.UI.LinerPanelHorizontalDock.Left);
            this.pnlMcStateColor.Location = new System.Drawing.Point(0, 0);
            this.pnlMcStateColor.MouseDownBackColor = System.Drawing.Color.Empty;
            this.pnlMcStateColor.MouseOverBackColor = System.Drawing.Color.Empty;
            this.pnlMcStateColor.MouseWheelEnabled = true;
            this.pnlMcStateColor.Name = "pnlMcStateColor";
            this.pnlMcStateColor.SeparatorColor = System.Drawing.SystemColors.ControlDark;
            this.pnlMcStateColor.SeparatorWidth = 1;
            this.pnlMcStateColor.ShowHSeparator = false;
            this.pnlMcStateColor.ShowVSeparator = false;
            this.pnlMcStateColor.Size = new System.Drawing.Size(40, 65);
            this.pnlMcStateColor.TabIndex = 0;
            this.pnlMcStateColor.UseCurvatureLeftBottom = true;
            this.pnlMcStateColor.UseCurvatureLeftTop = true;
            this.pnlMcStateColor.UseCurvatureRightBottom = false;
            this.pnlMcStateColor.UseCurvatureRightTop = false;
            this.pnlMcStateColor.UseCuttingLeftBottom = true;
            this.pnlMcStateColor.UseCuttingLeftTop = true;
            this.pnlMcStateColor.UseCuttingRightBottom = true;
            this.pnlMcStateColor.UseCuttingRightTop = true;
            this.l1.SetVerticalDock(this.pnlMcStateColor, Ralvero.Common.UI.LinerPanelVerticalDock.Fill);
            // 
            // lblOrderNo
            // 
            this.lblOrderNo.Dock = System.Windows.Forms.DockStyle.Fill;
            this.lblOrderNo.Font = new System.Drawing.Font("MS UI Gothic", 14.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.lblOrderNo.Location = new System.Drawing.Point(0, 0);
            this.lblOrderNo.Name = "lblOrderNo";
            this.lblOrderNo.Size = new System.Drawing.Size(40, 65);
            this.lblOrderNo.TabIndex = 0;
            this.lblOrderNo.Text = "99";
            this.lblOrderNo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // p1
            // 
            this.p1.Controls.Add(this.l1);
            this.p1.Controls.Add(this.ctrlChart);
            this.p1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.p1.Location = new System.Drawing.Point(0, 0);
            this.p1.Name = "p1";
            this.p1.Padding = new System.Windows.Forms.Padding(10, 5, 10, 5);
            this.p1.Size = new System.Drawing.Size(1600, 140);
            this.p1.TabIndex = 17;
            // 
            // ctrlChart
            // 
            this.ctrlChart.ChartMinDate = new System.DateTime(0L);
            this.ctrlChart.Dock = System.Windows.Forms.DockStyle.Bottom;
            this.ctrlChart.Location = new System.Drawing.Point(10, 70);
            this.ctrlChart.Name = "ctrlChart";
            this.ctrlChart.Size = new System.Drawing.Size(1580, 65);
            this.ctrlChart.TabIndex = 14;
            // 
            // McStateCtl
            // 
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None;
            this.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink;
            this.Controls.Add(this.p1);
            this.Font = new System.Drawing.Font("MS UI Gothic", 11.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.Margin = new System.Windows.Forms.Padding(0);
            this.MinimumSize = new System.Drawing.Size(200, 0);
            this.Name = "McStateCtl";
            this.Size = new System.Drawing.Size(1600, 140);
            this.l1.ResumeLayout(false);
            this.pnlMain.ResumeLayout(false);
            this.tableLayoutPanel1.ResumeLayout(false);
            this.lm1.ResumeLayout(false);
            this.panel6.ResumeLayout(false);
            this.panel5.ResumeLayout(false);
            this.pnlGreen.ResumeLayout(false);
            this.lg1.ResumeLayout(false);
            this.lg1.PerformLayout();
            this.panel4.ResumeLayout(false);
            this.pnlWorkingTime.ResumeLayout(false);
            this.linerPanel2.ResumeLayout(false);
            this.linerPanel2.PerformLayout();
            this.panel3.ResumeLayout(false);
            this.pnlPauseReason.ResumeLayout(false);
            this.linerPanel1.ResumeLayout(false);
            this.panel2.ResumeLayout(false);
            this.pnlRed.ResumeLayout(false);
            this.lr1.ResumeLayout(false);
            this.lr1.PerformLayout();
            this.panel1.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.picImg)).EndInit();
            this.pnlMcStateColor.ResumeLayout(false);
            this.p1.ResumeLayout(false);
            this.ResumeLayout(false);
        }

        private Ralvero.Common.UI.LinerPanel l1;
        private Ralvero.Common.UI.PanelEx pnlMcStateColor;
        private Ralvero.VALVARIO.KMLib.Controls.KmPictureBox picImg;
        private System.Windows.Forms.Panel p1;
        private Ralvero.Common.UI.PanelEx pnlMain;
        private Ralvero.Common.UI.LinerPanel lm1;
        private System.Windows.Forms.Label lblMcName;
        private Ralvero.Common.UI.PanelEx pnlGreen;
        private Ralvero.Common.UI.LinerPanel lg1;
        private System.Windows.Forms.Label lblNextProcessingTime_suf;
        private System.Windows.Forms.Label lblNextProcessingTime;
        private Ralvero.Common.UI.PanelEx pnlRed;
        private Ralvero.Common.UI.LinerPanel lr1;
        private System.Windows.Forms.Label lblTimeToNextStop_suf;
        private System.Windows.Forms.Label lblTimeToNextStop;
        private System.Windows.Forms.Label lblProcessInfo;
        private System.Windows.Forms.Label lblOrderNo;
        private System.Windows.Forms.TableLayoutPanel tableLayoutPanel1;
        private Ralvero.Common.UI.LinerPanel panel2;
        private System.Windows.Forms.Panel panel1;
        private System.Windows.Forms.Panel panel6;
        private Ralvero.Common.UI.LinerPanel panel5;
        private Ralvero.Common.UI.LinerPanel panel4;
        private Ralvero.Common.UI.LinerPanel panel3;
        private Ralvero.Common.UI.PanelEx pnlPauseReason;
        private Ralvero.Common.UI.LinerPanel linerPanel1;
        private System.Windows.Forms.Label lblPauseReason;
        private Ralvero.Common.UI.PanelEx pnlWorkingTime;
        private Ralvero.Common.UI.LinerPanel linerPanel2;
        private System.Windows.Forms.Label lbWorkingTime;
        private System.Windows.Forms.Label lbWorkingTime_suf;
        private System.Windows.Forms.Label lblMcHeader;
        private System.Windows.Forms.Label lblPauseTimeHeader;
        private System.Windows.Forms.Label lblPauseReasonHeader;
        private System.Windows.Forms.Label lblWorkingTimeHeader;
        private System.Windows.Forms.Label lblProcessTimeHeader;
        private System.Windows.Forms.Label lblProcessInfoHeader;
        private System.Windows.Forms.Button btnManual;
        private ScheduleChartCtrl ctrlChart;
    }
}
