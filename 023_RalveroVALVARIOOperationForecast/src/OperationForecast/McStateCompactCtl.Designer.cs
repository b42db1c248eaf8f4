using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using Ralvero.Common.UI;
using Ralvero.VALVARIO.OperationForecastPlugin.Properties;

namespace Ralvero.VALVARIO.OperationForecastPlugin.OperationForecast
{
  public partial class McStateCompactCtl
  {
    private IContainer components;
    private Panel p1;
    private PanelEx pnlMain;
    private LinerPanel linerPanel3;
    private Panel panel1;
    private System.Windows.Forms.Label lblMcName;
    private PanelEx pnlMcStateColor;
    private System.Windows.Forms.Label lblOrderNo;
    private LinerPanel lm1;
    private Button btnManual;
    private Panel panel6;
    private System.Windows.Forms.Label lblProcessInfo;
    private LinerPanel linerPanel4;
    private TableLayoutPanel tableLayoutPanel2;
    private LinerPanel panel2;
    private PanelEx pnlRed;
    private LinerPanel lr1;
    private System.Windows.Forms.Label lblTimeToNextStop;
    private LinerPanel panel5;
    private PanelEx pnlGreen;
    private LinerPanel lg1;
    private System.Windows.Forms.Label lblNextProcessingTime;
    private LinerPanel panel4;
    private PanelEx pnlWorkingTime;
    private LinerPanel lb1;
    private System.Windows.Forms.Label lbWorkingTime_suf;
    private System.Windows.Forms.Label lbWorkingTime;
    private LinerPanel panel3;
    private System.Windows.Forms.Label lbWorkingTime_hd;
    private System.Windows.Forms.Label lblNextProcessingTime_suf;
    private System.Windows.Forms.Label lblNextProcessingTime_hd;
    private LinerPanel lg2;
    private System.Windows.Forms.Label lblNextProcessingTime_text;
    private LinerPanel lb2;
    private System.Windows.Forms.Label lbWorkingTime_text;
    private LinerPanel lr2;
    private System.Windows.Forms.Label lblNextProcessingTime_nov;
    private System.Windows.Forms.Label lblTimeToNextStop_nov;
    private System.Windows.Forms.Label lblTimeToNextStop_suf;
    private System.Windows.Forms.Label lblTimeToNextStop_hd;
    private System.Windows.Forms.Label lbWorkingTime_nov;
    private System.Windows.Forms.Label lblTimeToNextStop_text;
    private PanelEx pnlPauseReason;
    private LinerPanel linerPanel1;
    private System.Windows.Forms.Label lblPauseReason;
    private LinerPanel linerPanel2;
    private LinerPanel linerPanel5;
    private LinerPanel linerPanel6;
    private LinerPanel linerPanel7;
    private ScheduleChartCtrl ctrlChart;

    protected override void Dispose(bool disposing)
    {
      if (disposing && (this.components != null))
        this.components.Dispose();
      base.Dispose(disposing);
    }

    private void InitializeComponent()
    {
      this.p1 = new System.Windows.Forms.Panel();
      this.pnlMain = new Ralvero.Common.UI.PanelEx();
      this.linerPanel4 = new Ralvero.Common.UI.LinerPanel();
      this.tableLayoutPanel2 = new System.Windows.Forms.TableLayoutPanel();
      this.panel5 = new Ralvero.Common.UI.LinerPanel();
      this.pnlGreen = new Ralvero.Common.UI.PanelEx();
      this.lg1 = new Ralvero.Common.UI.LinerPanel();
      this.linerPanel2 = new Ralvero.Common.UI.LinerPanel();
      this.lblNextProcessingTime_suf = new System.Windows.Forms.Label();
      this.lblNextProcessingTime = new System.Windows.Forms.Label();
      this.lblNextProcessingTime_hd = new System.Windows.Forms.Label();
      this.lg2 = new Ralvero.Common.UI.LinerPanel();
      this.lblNextProcessingTime_nov = new System.Windows.Forms.Label();
      this.lblNextProcessingTime_text = new System.Windows.Forms.Label();
      this.panel4 = new Ralvero.Common.UI.LinerPanel();
      this.pnlWorkingTime = new Ralvero.Common.UI.PanelEx();
      this.lb1 = new Ralvero.Common.UI.LinerPanel();
      this.linerPanel5 = new Ralvero.Common.UI.LinerPanel();
      this.lbWorkingTime_suf = new System.Windows.Forms.Label();
      this.lbWorkingTime = new System.Windows.Forms.Label();
      this.lbWorkingTime_hd = new System.Windows.Forms.Label();
      this.lb2 = new Ralvero.Common.UI.LinerPanel();
      this.lbWorkingTime_nov = new System.Windows.Forms.Label();
      this.lbWorkingTime_text = new System.Windows.Forms.Label();
      this.panel3 = new Ralvero.Common.UI.LinerPanel();
      this.pnlPauseReason = new Ralvero.Common.UI.PanelEx();
      this.linerPanel1 = new Ralvero.Common.UI.LinerPanel();
      this.lblPauseReason = new System.Windows.Forms.Label();
      this.panel2 = new Ralvero.Common.UI.LinerPanel();
      this.pnlRed = new Ralvero.Common.UI.PanelEx();
      this.lr1 = new Ralvero.Common.UI.LinerPanel();
      this.linerPanel6 = new Ralvero.Common.UI.LinerPanel();
      this.lblTimeToNextStop_suf = new System.Windows.Forms.Label();
      this.lblTimeToNextStop = new System.Windows.Forms.Label();
      this.lblTimeToNextStop_hd = new System.Windows.Forms.Label();
      this.lr2 = new Ralvero.Common.UI.LinerPanel();
      this.lblTimeToNextStop_nov = new System.Windows.Forms.Label();
      this.lblTimeToNextStop_text = new System.Windows.Forms.Label();
      this.panel6 = new System.Windows.Forms.Panel();
      this.lblProcessInfo = new System.Windows.Forms.Label();
      this.linerPanel3 = new Ralvero.Common.UI.LinerPanel();
      this.lm1 = new Ralvero.Common.UI.LinerPanel();
      this.btnManual = new System.Windows.Forms.Button();
      this.panel1 = new System.Windows.Forms.Panel();
      this.lblMcName = new System.Windows.Forms.Label();
      this.pnlMcStateColor = new Ralvero.Common.UI.PanelEx();
      this.linerPanel7 = new Ralvero.Common.UI.LinerPanel();
      this.lblOrderNo = new System.Windows.Forms.Label();
      this.ctrlChart = new Ralvero.VALVARIO.OperationForecastPlugin.OperationForecast.ScheduleChartCtrl();
      this.p1.SuspendLayout();
      this.pnlMain.SuspendLayout();
      this.linerPanel4.SuspendLayout();
      this.tableLayoutPanel2.SuspendLayout();
      this.panel5.SuspendLayout();
      this.pnlGreen.SuspendLayout();
      this.lg1.SuspendLayout();
      this.linerPanel2.SuspendLayout();
      this.lg2.SuspendLayout();
      this.panel4.SuspendLayout();
      this.pnlWorkingTime.SuspendLayout();
      this.lb1.SuspendLayout();
      this.linerPanel5.SuspendLayout();
      this.lb2.SuspendLayout();
      this.panel3.SuspendLayout();
      this.pnlPauseReason.SuspendLayout();
      this.linerPanel1.SuspendLayout();
      this.panel2.SuspendLayout();
      this.pnlRed.SuspendLayout();
      this.lr1.SuspendLayout();
      this.linerPanel6.SuspendLayout();
      this.lr2.SuspendLayout();
      this.panel6.SuspendLayout();
      this.linerPanel3.SuspendLayout();
      this.lm1.SuspendLayout();
      this.panel1.SuspendLayout();
      this.pnlMcStateColor.SuspendLayout();
      this.linerPanel7.SuspendLayout();
      this.SuspendLayout();
      // 
      // p1
      // 
      this.p1.AutoSize = true;
      this.p1.Controls.Add((System.Windows.Forms.Control) this.pnlMain);
      this.p1.Controls.Add((System.Windows.Forms.Control) this.ctrlChart);
      this.p1.Dock = System.Windows.Forms.DockStyle.Fill;
      this.p1.Location = new System.Drawing.Point(0, 0);
      this.p1.Name = "p1";
      this.p1.Padding = new System.Windows.Forms.Padding(10, 5, 10, 5);
      this.p1.Size = new System.Drawing.Size(1280, 253);
      this.p1.TabIndex = 17;
      // 
      // pnlMain
      // 
      this.pnlMain.AutoScrollControlIntoView = true;
      this.pnlMain.BackColor = System.Drawing.Color.Transparent;
      this.pnlMain.BorderColor = System.Drawing.Color.FromArgb(70, 77, 87);
      this.pnlMain.BorderStyle = System.Drawing.Drawing2D.DashStyle.Solid;
      this.pnlMain.BorderWidth = 1;
      this.pnlMain.Controls.Add((System.Windows.Forms.Control) this.linerPanel4);
      this.pnlMain.Controls.Add((System.Windows.Forms.Control) this.panel6);
      this.pnlMain.Controls.Add((System.Windows.Forms.Control) this.linerPanel3);
      this.pnlMain.Curvature = 12;
      this.pnlMain.Cutting = 0;
      this.pnlMain.Dock = System.Windows.Forms.DockStyle.Top;
      this.pnlMain.FillColor = System.Drawing.Color.FromArgb(70, 77, 87);
      this.pnlMain.FillColor2 = System.Drawing.Color.FromArgb(70, 77, 87);
      this.pnlMain.FillColor2Position = 0.5f;
      this.pnlMain.FillColor3 = System.Drawing.Color.Empty;
      this.pnlMain.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal;
      this.pnlMain.Location = new System.Drawing.Point(10, 5);
      this.pnlMain.MouseDownBackColor = System.Drawing.Color.Empty;
      this.pnlMain.MouseOverBackColor = System.Drawing.Color.Empty;
      this.pnlMain.MouseWheelEnabled = true;
      this.pnlMain.Name = "pnlMain";
      this.pnlMain.Padding = new System.Windows.Forms.Padding(5);
      this.pnlMain.SeparatorColor = System.Drawing.SystemColors.ControlDark;
      this.pnlMain.SeparatorWidth = 1;
      this.pnlMain.ShowHSeparator = false;
      this.pnlMain.ShowVSeparator = false;
      this.pnlMain.Size = new System.Drawing.Size(1260, 170);
      this.pnlMain.TabIndex = 22;
      this.pnlMain.UseCurvatureLeftBottom = true;
      this.pnlMain.UseCurvatureLeftTop = true;
      this.pnlMain.UseCurvatureRightBottom = true;
      this.pnlMain.UseCurvatureRightTop = true;
      this.pnlMain.UseCuttingLeftBottom = true;
      this.pnlMain.UseCuttingLeftTop = true;
      this.pnlMain.UseCuttingRightBottom = true;
      this.pnlMain.UseCuttingRightTop = true;
      // 
      // linerPanel4
      // 
      this.linerPanel4.Controls.Add((System.Windows.Forms.Control) this.tableLayoutPanel2);
      this.linerPanel4.Dock = System.Windows.Forms.DockStyle.Fill;
      this.linerPanel4.Header.FontSize = 0.0f;
      this.linerPanel4.Header.ForeColor = System.Drawing.SystemColors.ControlText;
      this.linerPanel4.Header.Padding = new System.Windows.Forms.Padding(0, 0, 4, 0);
      this.linerPanel4.Header.Text = "";
      this.linerPanel4.Header.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
      this.linerPanel4.Header.Visible = false;
      this.linerPanel4.Header.Width = 150;
      this.linerPanel4.Location = new System.Drawing.Point(5, 37);
      this.linerPanel4.Margin = new System.Windows.Forms.Padding(0);
      this.linerPanel4.Name = "linerPanel4";
      this.linerPanel4.Padding = new System.Windows.Forms.Padding(40, 0, 20, 0);
      this.linerPanel4.Size = new System.Drawing.Size(1250, 102);
      this.linerPanel4.TabIndex = 16;
      this.linerPanel4.UnderlineColor = System.Drawing.SystemColors.ControlDark;
      this.linerPanel4.UnderlineVisible = false;
      // 
      // tableLayoutPanel2
      // 
      this.tableLayoutPanel2.ColumnCount = 2;
      this.tableLayoutPanel2.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50f));
      this.tableLayoutPanel2.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50f));
      this.tableLayoutPanel2.Controls.Add((System.Windows.Forms.Control) this.panel5, 1, 1);
      this.tableLayoutPanel2.Controls.Add((System.Windows.Forms.Control) this.panel4, 0, 1);
      this.tableLayoutPanel2.Controls.Add((System.Windows.Forms.Control) this.panel3, 1, 0);
      this.tableLayoutPanel2.Controls.Add((System.Windows.Forms.Control) this.panel2, 0, 0);
      this.linerPanel4.SetHorizontalDock((System.Windows.Forms.Control) this.tableLayoutPanel2, Ralvero.Common.UI.LinerPanelHorizontalDock.Fill);
      this.tableLayoutPanel2.Location = new System.Drawing.Point(40, 0);
      this.tableLayoutPanel2.Name = "tableLayoutPanel2";
      this.tableLayoutPanel2.RowCount = 2;
      this.tableLayoutPanel2.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50f));
      this.tableLayoutPanel2.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50f));
      this.tableLayoutPanel2.Size = new System.Drawing.Size(1190, 102);
      this.tableLayoutPanel2.TabIndex = 16;
      this.linerPanel4.SetVerticalDock((System.Windows.Forms.Control) this.tableLayoutPanel2, Ralvero.Common.UI.LinerPanelVerticalDock.Fill);
      // 
      // panel5
      // 
      this.panel5.Controls.Add((System.Windows.Forms.Control) this.pnlGreen);
      this.panel5.Dock = System.Windows.Forms.DockStyle.Fill;
      this.panel5.Header.FontSize = 0.0f;
      this.panel5.Header.ForeColor = System.Drawing.SystemColors.ControlText;
      this.panel5.Header.Padding = new System.Windows.Forms.Padding(0, 0, 4, 0);
      this.panel5.Header.Text = "";
      this.panel5.Header.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
      this.panel5.Header.Visible = false;
      this.panel5.Header.Width = 150;
      this.panel5.Location = new System.Drawing.Point(598, 54);
      this.panel5.Name = "panel5";
      this.panel5.Size = new System.Drawing.Size(589, 45);
      this.panel5.TabIndex = 5;
      this.panel5.UnderlineColor = System.Drawing.SystemColors.ControlDark;
      this.panel5.UnderlineVisible = false;
      // 
      // pnlGreen
      // 
      this.pnlGreen.AutoScrollControlIntoView = true;
      this.pnlGreen.BackColor = System.Drawing.Color.Transparent;
      this.pnlGreen.BorderColor = System.Drawing.Color.Black;
      this.pnlGreen.BorderStyle = System.Drawing.Drawing2D.DashStyle.Solid;
      this.pnlGreen.BorderWidth = 1;
      this.pnlGreen.Controls.Add((System.Windows.Forms.Control) this.lg1);
      this.pnlGreen.Controls.Add((System.Windows.Forms.Control) this.lg2);
      this.pnlGreen.Curvature = 14;
      this.pnlGreen.Cutting = 0;
      this.pnlGreen.FillColor = System.Drawing.Color.Black;
      this.pnlGreen.FillColor2 = System.Drawing.Color.Black;
      this.pnlGreen.FillColor2Position = 0.5f;
      this.pnlGreen.FillColor3 = System.Drawing.Color.Empty;
      this.pnlGreen.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal;
      this.panel5.SetHorizontalDock((System.Windows.Forms.Control) this.pnlGreen, Ralvero.Common.UI.LinerPanelHorizontalDock.Fill);
      this.pnlGreen.Location = new System.Drawing.Point(0, 1);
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
      this.pnlGreen.Size = new System.Drawing.Size(589, 43);
      this.pnlGreen.TabIndex = 15;
      this.pnlGreen.UseCurvatureLeftBottom = true;
      this.pnlGreen.UseCurvatureLeftTop = true;
      this.pnlGreen.UseCurvatureRightBottom = true;
      this.pnlGreen.UseCurvatureRightTop = true;
      this.pnlGreen.UseCuttingLeftBottom = true;
      this.pnlGreen.UseCuttingLeftTop = true;
      this.pnlGreen.UseCuttingRightBottom = true;
      this.pnlGreen.UseCuttingRightTop = true;
      this.panel5.SetVerticalDock((System.Windows.Forms.Control) this.pnlGreen, Ralvero.Common.UI.LinerPanelVerticalDock.Middle);
      // 
      // lg1
      // 
      this.lg1.BackColor = System.Drawing.Color.Transparent;
      this.lg1.Controls.Add((System.Windows.Forms.Control) this.linerPanel2);
      this.lg1.Dock = System.Windows.Forms.DockStyle.Fill;
      this.lg1.Header.FontSize = 0.0f;
      this.lg1.Header.ForeColor = System.Drawing.SystemColors.ControlText;
      this.lg1.Header.Padding = new System.Windows.Forms.Padding(0, 0, 4, 0);
      this.lg1.Header.Text = "";
      this.lg1.Header.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
      this.lg1.Header.Visible = false;
      this.lg1.Header.Width = 150;
      this.lg1.Location = new System.Drawing.Point(4, 4);
      this.lg1.Margin = new System.Windows.Forms.Padding(0);
      this.lg1.Name = "lg1";
      this.lg1.Size = new System.Drawing.Size(581, 35);
      this.lg1.TabIndex = 15;
      this.lg1.UnderlineColor = System.Drawing.SystemColors.ControlDark;
      this.lg1.UnderlineVisible = false;
      // 
      // linerPanel2
      // 
      this.linerPanel2.AutoSize = true;
      this.linerPanel2.BackColor = System.Drawing.Color.Transparent;
      this.linerPanel2.Controls.Add((System.Windows.Forms.Control) this.lblNextProcessingTime_suf);
      this.linerPanel2.Controls.Add((System.Windows.Forms.Control) this.lblNextProcessingTime);
      this.linerPanel2.Controls.Add((System.Windows.Forms.Control) this.lblNextProcessingTime_hd);
      this.linerPanel2.Header.FontSize = 0.0f;
      this.linerPanel2.Header.ForeColor = System.Drawing.SystemColors.ControlText;
      this.linerPanel2.Header.Padding = new System.Windows.Forms.Padding(0, 0, 4, 0);
      this.linerPanel2.Header.Text = "";
      this.linerPanel2.Header.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
      this.linerPanel2.Header.Visible = false;
      this.linerPanel2.Header.Width = 150;
      this.lg1.SetHorizontalDock((System.Windows.Forms.Control) this.linerPanel2, Ralvero.Common.UI.LinerPanelHorizontalDock.Center);
      this.linerPanel2.Location = new System.Drawing.Point(97, 0);
      this.linerPanel2.Margin = new System.Windows.Forms.Padding(0);
      this.linerPanel2.Name = "linerPanel2";
      this.linerPanel2.Size = new System.Drawing.Size(386, 35);
      this.linerPanel2.TabIndex = 16;
      this.linerPanel2.UnderlineColor = System.Drawing.SystemColors.ControlDark;
      this.linerPanel2.UnderlineVisible = false;
      this.lg1.SetVerticalDock((System.Windows.Forms.Control) this.linerPanel2, Ralvero.Common.UI.LinerPanelVerticalDock.Fill);
      // 
      // lblNextProcessingTime_suf
      // 
      this.lblNextProcessingTime_suf.Font = new System.Drawing.Font("MS UI Gothic", 12f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, (byte) 128);
      this.lblNextProcessingTime_suf.ForeColor = System.Drawing.Color.FromArgb(27, 188, 155);
      this.linerPanel2.SetHorizontalDock((System.Windows.Forms.Control) this.lblNextProcessingTime_suf, Ralvero.Common.UI.LinerPanelHorizontalDock.Fill);
      this.lblNextProcessingTime_suf.Location = new System.Drawing.Point(248, 0);
      this.lblNextProcessingTime_suf.Name = "lblNextProcessingTime_suf";
      this.lblNextProcessingTime_suf.Size = new System.Drawing.Size(98, 35);
      this.lblNextProcessingTime_suf.TabIndex = 6;
      this.lblNextProcessingTime_suf.Text = "||分||";
      this.lblNextProcessingTime_suf.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
      this.linerPanel2.SetVerticalDock((System.Windows.Forms.Control) this.lblNextProcessingTime_suf, Ralvero.Common.UI.LinerPanelVerticalDock.Fill);
      // 
      // lblNextProcessingTime
      // 
      this.lblNextProcessingTime.AutoSize = true;
      this.lblNextProcessingTime.Font = new System.Drawing.Font("MS UI Gothic", 21.75f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, (byte) 128);
      this.lblNextProcessingTime.ForeColor = System.Drawing.Color.FromArgb(27, 188, 155);
      this.linerPanel2.SetHorizontalDock((System.Windows.Forms.Control) this.lblNextProcessingTime, Ralvero.Common.UI.LinerPanelHorizontalDock.Fill);
      this.lblNextProcessingTime.Location = new System.Drawing.Point(190, 3);
      this.lblNextProcessingTime.Name = "lblNextProcessingTime";
      this.lblNextProcessingTime.Size = new System.Drawing.Size(58, 29);
      this.lblNextProcessingTime.TabIndex = 5;
      this.lblNextProcessingTime.Text = "000";
      this.lblNextProcessingTime.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
      this.linerPanel2.SetVerticalDock((System.Windows.Forms.Control) this.lblNextProcessingTime, Ralvero.Common.UI.LinerPanelVerticalDock.Middle);
      // 
      // lblNextProcessingTime_hd
      // 
      this.lblNextProcessingTime_hd.Font = new System.Drawing.Font("MS UI Gothic", 12f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, (byte) 128);
      this.lblNextProcessingTime_hd.ForeColor = System.Drawing.Color.FromArgb(27, 188, 155);
      this.linerPanel2.SetHorizontalDock((System.Windows.Forms.Control) this.lblNextProcessingTime_hd, Ralvero.Common.UI.LinerPanelHorizontalDock.Left);
      this.lblNextProcessingTime_hd.Location = new System.Drawing.Point(0, 0);
      this.lblNextProcessingTime_hd.Name = "lblNextProcessingTime_hd";
      this.lblNextProcessingTime_hd.Size = new System.Drawing.Size(190, 35);
      this.lblNextProcessingTime_hd.TabIndex = 7;
      this.lblNextProcessingTime_hd.Text = "||次の加工時間||";
      this.lblNextProcessingTime_hd.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
      this.linerPanel2.SetVerticalDock((System.Windows.Forms.Control) this.lblNextProcessingTime_hd, Ralvero.Common.UI.LinerPanelVerticalDock.Fill);
      // 
      // lg2
      // 
      this.lg2.BackColor = System.Drawing.Color.Transparent;
      this.lg2.Controls.Add((System.Windows.Forms.Control) this.lblNextProcessingTime_nov);
      this.lg2.Controls.Add((System.Windows.Forms.Control) this.lblNextProcessingTime_text);
      this.lg2.Dock = System.Windows.Forms.DockStyle.Fill;
      this.lg2.Header.FontSize = 0.0f;
      this.lg2.Header.ForeColor = System.Drawing.SystemColors.ControlText;
      this.lg2.Header.Padding = new System.Windows.Forms.Padding(0, 0, 4, 0);
      this.lg2.Header.Text = "";
      this.lg2.Header.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
      this.lg2.Header.Visible = false;
      this.lg2.Header.Width = 150;
      this.lg2.Location = new System.Drawing.Point(4, 4);
      this.lg2.Margin = new System.Windows.Forms.Padding(0);
      this.lg2.Name = "lg2";
      this.lg2.Size = new System.Drawing.Size(581, 35);
      this.lg2.TabIndex = 16;
      this.lg2.UnderlineColor = System.Drawing.SystemColors.ControlDark;
      this.lg2.UnderlineVisible = false;
      this.lg2.Visible = false;
      // 
      // lblNextProcessingTime_nov
      // 
      this.lblNextProcessingTime_nov.Font = new System.Drawing.Font("MS UI Gothic", 21.75f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, (byte) 128);
      this.lblNextProcessingTime_nov.ForeColor = System.Drawing.Color.FromArgb(27, 188, 155);
      this.lg2.SetHorizontalDock((System.Windows.Forms.Control) this.lblNextProcessingTime_nov, Ralvero.Common.UI.LinerPanelHorizontalDock.Fill);
      this.lblNextProcessingTime_nov.Location = new System.Drawing.Point(290, 0);
      this.lblNextProcessingTime_nov.Name = "lblNextProcessingTime_nov";
      this.lblNextProcessingTime_nov.Size = new System.Drawing.Size(291, 35);
      this.lblNextProcessingTime_nov.TabIndex = 7;
      this.lblNextProcessingTime_nov.Text = "-";
      this.lblNextProcessingTime_nov.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
      this.lg2.SetVerticalDock((System.Windows.Forms.Control) this.lblNextProcessingTime_nov, Ralvero.Common.UI.LinerPanelVerticalDock.Fill);
      // 
      // lblNextProcessingTime_text
      // 
      this.lblNextProcessingTime_text.Font = new System.Drawing.Font("MS UI Gothic", 12f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, (byte) 128);
      this.lblNextProcessingTime_text.ForeColor = System.Drawing.Color.FromArgb(27, 188, 155);
      this.lg2.SetHorizontalDock((System.Windows.Forms.Control) this.lblNextProcessingTime_text, Ralvero.Common.UI.LinerPanelHorizontalDock.Fill);
      this.lblNextProcessingTime_text.Location = new System.Drawing.Point(0, 0);
      this.lblNextProcessingTime_text.Name = "lblNextProcessingTime_text";
      this.lblNextProcessingTime_text.Size = new System.Drawing.Size(290, 35);
      this.lblNextProcessingTime_text.TabIndex = 6;
      this.lblNextProcessingTime_text.Text = "***";
      this.lblNextProcessingTime_text.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
      this.lg2.SetVerticalDock((System.Windows.Forms.Control) this.lblNextProcessingTime_text, Ralvero.Common.UI.LinerPanelVerticalDock.Fill);
      // 
      // panel4
      // 
      this.panel4.Controls.Add((System.Windows.Forms.Control) this.pnlWorkingTime);
      this.panel4.Dock = System.Windows.Forms.DockStyle.Fill;
      this.panel4.Header.FontSize = 0.0f;
      this.panel4.Header.ForeColor = System.Drawing.SystemColors.ControlText;
      this.panel4.Header.Padding = new System.Windows.Forms.Padding(0, 0, 4, 0);
      this.panel4.Header.Text = "";
      this.panel4.Header.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
      this.panel4.Header.Visible = false;
      this.panel4.Header.Width = 150;
      this.panel4.Location = new System.Drawing.Point(3, 54);
      this.panel4.Name = "panel4";
      this.panel4.Size = new System.Drawing.Size(589, 45);
      this.panel4.TabIndex = 4;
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
      this.pnlWorkingTime.Controls.Add((System.Windows.Forms.Control) this.lb1);
      this.pnlWorkingTime.Controls.Add((System.Windows.Forms.Control) this.lb2);
      this.pnlWorkingTime.Curvature = 14;
      this.pnlWorkingTime.Cutting = 0;
      this.pnlWorkingTime.FillColor = System.Drawing.Color.Black;
      this.pnlWorkingTime.FillColor2 = System.Drawing.Color.Black;
      this.pnlWorkingTime.FillColor2Position = 0.5f;
      this.pnlWorkingTime.FillColor3 = System.Drawing.Color.Empty;
      this.pnlWorkingTime.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal;
      this.panel4.SetHorizontalDock((System.Windows.Forms.Control) this.pnlWorkingTime, Ralvero.Common.UI.LinerPanelHorizontalDock.Fill);
      this.pnlWorkingTime.Location = new System.Drawing.Point(0, 1);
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
      this.pnlWorkingTime.Size = new System.Drawing.Size(589, 43);
      this.pnlWorkingTime.TabIndex = 16;
      this.pnlWorkingTime.UseCurvatureLeftBottom = true;
      this.pnlWorkingTime.UseCurvatureLeftTop = true;
      this.pnlWorkingTime.UseCurvatureRightBottom = true;
      this.pnlWorkingTime.UseCurvatureRightTop = true;
      this.pnlWorkingTime.UseCuttingLeftBottom = true;
      this.pnlWorkingTime.UseCuttingLeftTop = true;
      this.pnlWorkingTime.UseCuttingRightBottom = true;
      this.pnlWorkingTime.UseCuttingRightTop = true;
      this.panel4.SetVerticalDock((System.Windows.Forms.Control) this.pnlWorkingTime, Ralvero.Common.UI.LinerPanelVerticalDock.Middle);
      // 
      // lb1
      // 
      this.lb1.BackColor = System.Drawing.Color.Transparent;
      this.lb1.Controls.Add((System.Windows.Forms.Control) this.linerPanel5);
      this.lb1.Dock = System.Windows.Forms.DockStyle.Fill;
      this.lb1.Header.FontSize = 0.0f;
      this.lb1.Header.ForeColor = System.Drawing.SystemColors.ControlText;
      this.lb1.Header.Padding = new System.Windows.Forms.Padding(0, 0, 4, 0);
      this.lb1.Header.Text = "";
      this.lb1.Header.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
      this.lb1.Header.Visible = false;
      this.lb1.Header.Width = 150;
      this.lb1.Location = new System.Drawing.Point(4, 4);
      this.lb1.Margin = new System.Windows.Forms.Padding(0);
      this.lb1.Name = "lb1";
      this.lb1.Size = new System.Drawing.Size(581, 35);
      this.lb1.TabIndex = 15;
      this.lb1.UnderlineColor = System.Drawing.SystemColors.ControlDark;
      this.lb1.UnderlineVisible = false;
      // 
      // linerPanel5
      // 
      this.linerPanel5.AutoSize = true;
      this.linerPanel5.BackColor = System.Drawing.Color.Transparent;
      this.linerPanel5.Controls.Add((System.Windows.Forms.Control) this.lbWorkingTime_suf);
      this.linerPanel5.Controls.Add((System.Windows.Forms.Control) this.lbWorkingTime);
      this.linerPanel5.Controls.Add((System.Windows.Forms.Control) this.lbWorkingTime_hd);
      this.linerPanel5.Header.FontSize = 0.0f;
      this.linerPanel5.Header.ForeColor = System.Drawing.SystemColors.ControlText;
      this.linerPanel5.Header.Padding = new System.Windows.Forms.Padding(0, 0, 4, 0);
      this.linerPanel5.Header.Text = "";
      this.linerPanel5.Header.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
      this.linerPanel5.Header.Visible = false;
      this.linerPanel5.Header.Width = 150;
      this.lb1.SetHorizontalDock((System.Windows.Forms.Control) this.linerPanel5, Ralvero.Common.UI.LinerPanelHorizontalDock.Center);
      this.linerPanel5.Location = new System.Drawing.Point(97, 0);
      this.linerPanel5.Margin = new System.Windows.Forms.Padding(0);
      this.linerPanel5.Name = "linerPanel5";
      this.linerPanel5.Size = new System.Drawing.Size(386, 35);
      this.linerPanel5.TabIndex = 16;
      this.linerPanel5.UnderlineColor = System.Drawing.SystemColors.ControlDark;
      this.linerPanel5.UnderlineVisible = false;
      this.lb1.SetVerticalDock((System.Windows.Forms.Control) this.linerPanel5, Ralvero.Common.UI.LinerPanelVerticalDock.Fill);
      // 
      // lbWorkingTime_suf
      // 
      this.lbWorkingTime_suf.Font = new System.Drawing.Font("MS UI Gothic", 12f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, (byte) 128);
      this.lbWorkingTime_suf.ForeColor = System.Drawing.Color.FromArgb(119, 200, 253);
      this.linerPanel5.SetHorizontalDock((System.Windows.Forms.Control) this.lbWorkingTime_suf, Ralvero.Common.UI.LinerPanelHorizontalDock.Fill);
      this.lbWorkingTime_suf.Location = new System.Drawing.Point(248, 0);
      this.lbWorkingTime_suf.Name = "lbWorkingTime_suf";
      this.lbWorkingTime_suf.Size = new System.Drawing.Size(98, 35);
      this.lbWorkingTime_suf.TabIndex = 6;
      this.lbWorkingTime_suf.Text = "||分||";
      this.lbWorkingTime_suf.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
      this.linerPanel5.SetVerticalDock((System.Windows.Forms.Control) this.lbWorkingTime_suf, Ralvero.Common.UI.LinerPanelVerticalDock.Fill);
      // 
      // lbWorkingTime
      // 
      this.lbWorkingTime.AutoSize = true;
      this.lbWorkingTime.Font = new System.Drawing.Font("MS UI Gothic", 21.75f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, (byte) 128);
      this.lbWorkingTime.ForeColor = System.Drawing.Color.FromArgb(119, 200, 253);
      this.linerPanel5.SetHorizontalDock((System.Windows.Forms.Control) this.lbWorkingTime, Ralvero.Common.UI.LinerPanelHorizontalDock.Fill);
      this.lbWorkingTime.Location = new System.Drawing.Point(190, 3);
      this.lbWorkingTime.Name = "lbWorkingTime";
      this.lbWorkingTime.Size = new System.Drawing.Size(58, 29);
      this.lbWorkingTime.TabIndex = 5;
      this.lbWorkingTime.Text = "000";
      this.lbWorkingTime.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
      this.linerPanel5.SetVerticalDock((System.Windows.Forms.Control) this.lbWorkingTime, Ralvero.Common.UI.LinerPanelVerticalDock.Middle);
      // 
      // lbWorkingTime_hd
      // 
      this.lbWorkingTime_hd.Font = new System.Drawing.Font("MS UI Gothic", 12f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, (byte) 128);
      this.lbWorkingTime_hd.ForeColor = System.Drawing.Color.FromArgb(119, 200, 253);
      this.linerPanel5.SetHorizontalDock((System.Windows.Forms.Control) this.lbWorkingTime_hd, Ralvero.Common.UI.LinerPanelHorizontalDock.Left);
      this.lbWorkingTime_hd.Location = new System.Drawing.Point(0, 0);
      this.lbWorkingTime_hd.Name = "lbWorkingTime_hd";
      this.lbWorkingTime_hd.Size = new System.Drawing.Size(190, 35);
      this.lbWorkingTime_hd.TabIndex = 7;
      this.lbWorkingTime_hd.Text = "||作業想定||";
      this.lbWorkingTime_hd.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
      this.linerPanel5.SetVerticalDock((System.Windows.Forms.Control) this.lbWorkingTime_hd, Ralvero.Common.UI.LinerPanelVerticalDock.Fill);
      // 
      // lb2
      // 
      this.lb2.BackColor = System.Drawing.Color.Transparent;
      this.lb2.Controls.Add((System.Windows.Forms.Control) this.lbWorkingTime_nov);
      this.lb2.Controls.Add((System.Windows.Forms.Control) this.lbWorkingTime_text);
      this.lb2.Dock = System.Windows.Forms.DockStyle.Fill;
      this.lb2.Header.FontSize = 0.0f;
      this.lb2.Header.ForeColor = System.Drawing.SystemColors.ControlText;
      this.lb2.Header.Padding = new System.Windows.Forms.Padding(0, 0, 4, 0);
      this.lb2.Header.Text = "";
      this.lb2.Header.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
      this.lb2.Header.Visible = false;
      this.lb2.Header.Width = 150;
      this.lb2.Location = new System.Drawing.Point(4, 4);
      this.lb2.Margin = new System.Windows.Forms.Padding(0);
      this.lb2.Name = "lb2";
      this.lb2.Size = new System.Drawing.Size(581, 35);
      this.lb2.TabIndex = 16;
      this.lb2.UnderlineColor = System.Drawing.SystemColors.ControlDark;
      this.lb2.UnderlineVisible = false;
      // 
      // lbWorkingTime_nov
      // 
      this.lbWorkingTime_nov.Font = new System.Drawing.Font("MS UI Gothic", 21.75f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, (byte) 128);
      this.lbWorkingTime_nov.ForeColor = System.Drawing.Color.FromArgb(119, 200, 253);
      this.lb2.SetHorizontalDock((System.Windows.Forms.Control) this.lbWorkingTime_nov, Ralvero.Common.UI.LinerPanelHorizontalDock.Fill);
      this.lbWorkingTime_nov.Location = new System.Drawing.Point(290, 0);
      this.lbWorkingTime_nov.Name = "lbWorkingTime_nov";
      this.lbWorkingTime_nov.Size = new System.Drawing.Size(291, 35);
      this.lbWorkingTime_nov.TabIndex = 7;
      this.lbWorkingTime_nov.Text = "-";
      this.lbWorkingTime_nov.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
      this.lb2.SetVerticalDock((System.Windows.Forms.Control) this.lbWorkingTime_nov, Ralvero.Common.UI.LinerPanelVerticalDock.Fill);
      // 
      // lbWorkingTime_text
      // 
      this.lbWorkingTime_text.Font = new System.Drawing.Font("MS UI Gothic", 12f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, (byte) 128);
      this.lbWorkingTime_text.ForeColor = System.Drawing.Color.FromArgb(119, 200, 253);
      this.lb2.SetHorizontalDock((System.Windows.Forms.Control) this.lbWorkingTime_text, Ralvero.Common.UI.LinerPanelHorizontalDock.Fill);
      this.lbWorkingTime_text.Location = new System.Drawing.Point(0, 0);
      this.lbWorkingTime_text.Name = "lbWorkingTime_text";
      this.lbWorkingTime_text.Size = new System.Drawing.Size(290, 35);
      this.lbWorkingTime_text.TabIndex = 6;
      this.lbWorkingTime_text.Text = "***";
      this.lbWorkingTime_text.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
      this.lb2.SetVerticalDock((System.Windows.Forms.Control) this.lbWorkingTime_text, Ralvero.Common.UI.LinerPanelVerticalDock.Fill);
      // 
      // panel3
      // 
      this.panel3.Controls.Add((System.Windows.Forms.Control) this.pnlPauseReason);
      this.panel3.Dock = System.Windows.Forms.DockStyle.Fill;
      this.panel3.Header.FontSize = 0.0f;
      this.panel3.Header.ForeColor = System.Drawing.SystemColors.ControlText;
      this.panel3.Header.Padding = new System.Windows.Forms.Padding(0, 0, 4, 0);
      this.panel3.Header.Text = "";
      this.panel3.Header.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
      this.panel3.Header.Visible = false;
      this.panel3.Header.Width = 150;
      this.panel3.Location = new System.Drawing.Point(598, 3);
      this.panel3.Name = "panel3";
      this.panel3.Size = new System.Drawing.Size(589, 45);
      this.panel3.TabIndex = 3;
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
      this.pnlPauseReason.Controls.Add((System.Windows.Forms.Control) this.linerPanel1);
      this.pnlPauseReason.Curvature = 14;
      this.pnlPauseReason.Cutting = 0;
      this.pnlPauseReason.FillColor = System.Drawing.Color.Black;
      this.pnlPauseReason.FillColor2 = System.Drawing.Color.Black;
      this.pnlPauseReason.FillColor2Position = 0.5f;
      this.pnlPauseReason.FillColor3 = System.Drawing.Color.Empty;
      this.pnlPauseReason.Font = new System.Drawing.Font("MS UI Gothic", 9.75f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, (byte) 128);
      this.pnlPauseReason.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal;
      this.panel3.SetHorizontalDock((System.Windows.Forms.Control) this.pnlPauseReason, Ralvero.Common.UI.LinerPanelHorizontalDock.Fill);
      this.pnlPauseReason.Location = new System.Drawing.Point(0, 1);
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
      this.pnlPauseReason.Size = new System.Drawing.Size(589, 43);
      this.pnlPauseReason.TabIndex = 17;
      this.pnlPauseReason.UseCurvatureLeftBottom = true;
      this.pnlPauseReason.UseCurvatureLeftTop = true;
      this.pnlPauseReason.UseCurvatureRightBottom = true;
      this.pnlPauseReason.UseCurvatureRightTop = true;
      this.pnlPauseReason.UseCuttingLeftBottom = true;
      this.pnlPauseReason.UseCuttingLeftTop = true;
      this.pnlPauseReason.UseCuttingRightBottom = true;
      this.pnlPauseReason.UseCuttingRightTop = true;
      this.panel3.SetVerticalDock((System.Windows.Forms.Control) this.pnlPauseReason, Ralvero.Common.UI.LinerPanelVerticalDock.Middle);
      // 
      // linerPanel1
      // 
      this.linerPanel1.BackColor = System.Drawing.Color.Transparent;
      this.linerPanel1.Controls.Add((System.Windows.Forms.Control) this.lblPauseReason);
      this.linerPanel1.Dock = System.Windows.Forms.DockStyle.Fill;
      this.linerPanel1.Header.FontSize = 0.0f;
      this.linerPanel1.Header.ForeColor = System.Drawing.SystemColors.ControlText;
      this.linerPanel1.Header.Padding = new System.Windows.Forms.Padding(0, 0, 4, 0);
      this.linerPanel1.Header.Text = "";
      this.linerPanel1.Header.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
      this.linerPanel1.Header.Visible = false;
      this.linerPanel1.Header.Width = 150;
      this.linerPanel1.Location = new System.Drawing.Point(4, 4);
      this.linerPanel1.Margin = new System.Windows.Forms.Padding(0);
      this.linerPanel1.Name = "linerPanel1";
      this.linerPanel1.Size = new System.Drawing.Size(581, 35);
      this.linerPanel1.TabIndex = 15;
      this.linerPanel1.UnderlineColor = System.Drawing.SystemColors.ControlDark;
      this.linerPanel1.UnderlineVisible = false;
      // 
      // lblPauseReason
      // 
      this.lblPauseReason.Font = new System.Drawing.Font("MS UI Gothic", 12f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, (byte) 128);
      this.lblPauseReason.ForeColor = System.Drawing.Color.FromArgb(231, 78, 62);
      this.linerPanel1.SetHorizontalDock((System.Windows.Forms.Control) this.lblPauseReason, Ralvero.Common.UI.LinerPanelHorizontalDock.Fill);
      this.lblPauseReason.Location = new System.Drawing.Point(0, 0);
      this.lblPauseReason.Name = "lblPauseReason";
      this.lblPauseReason.Size = new System.Drawing.Size(581, 35);
      this.lblPauseReason.TabIndex = 6;
      this.lblPauseReason.Text = "||作業：**||";
      this.lblPauseReason.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
      this.linerPanel1.SetVerticalDock((System.Windows.Forms.Control) this.lblPauseReason, Ralvero.Common.UI.LinerPanelVerticalDock.Fill);
      // 
      // panel2
      // 
      this.panel2.Controls.Add((System.Windows.Forms.Control) this.pnlRed);
      this.panel2.Dock = System.Windows.Forms.DockStyle.Fill;
      this.panel2.Header.FontSize = 0.0f;
      this.panel2.Header.ForeColor = System.Drawing.SystemColors.ControlText;
      this.panel2.Header.Padding = new System.Windows.Forms.Padding(0, 0, 4, 0);
      this.panel2.Header.Text = "";
      this.panel2.Header.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
      this.panel2.Header.Visible = false;
      this.panel2.Header.Width = 150;
      this.panel2.Location = new System.Drawing.Point(3, 3);
      this.panel2.Name = "panel2";
      this.panel2.Size = new System.Drawing.Size(589, 45);
      this.panel2.TabIndex = 2;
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
      this.pnlRed.Controls.Add((System.Windows.Forms.Control) this.lr1);
      this.pnlRed.Controls.Add((System.Windows.Forms.Control) this.lr2);
      this.pnlRed.Curvature = 14;
      this.pnlRed.Cutting = 0;
      this.pnlRed.FillColor = System.Drawing.Color.Black;
      this.pnlRed.FillColor2 = System.Drawing.Color.Black;
      this.pnlRed.FillColor2Position = 0.5f;
      this.pnlRed.FillColor3 = System.Drawing.Color.Empty;
      this.pnlRed.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal;
      this.panel2.SetHorizontalDock((System.Windows.Forms.Control) this.pnlRed, Ralvero.Common.UI.LinerPanelHorizontalDock.Fill);
      this.pnlRed.Location = new System.Drawing.Point(0, 1);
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
      this.pnlRed.Size = new System.Drawing.Size(589, 43);
      this.pnlRed.TabIndex = 16;
      this.pnlRed.UseCurvatureLeftBottom = true;
      this.pnlRed.UseCurvatureLeftTop = true;
      this.pnlRed.UseCurvatureRightBottom = true;
      this.pnlRed.UseCurvatureRightTop = true;
      this.pnlRed.UseCuttingLeftBottom = true;
      this.pnlRed.UseCuttingLeftTop = true;
      this.pnlRed.UseCuttingRightBottom = true;
      this.pnlRed.UseCuttingRightTop = true;
      this.panel2.SetVerticalDock((System.Windows.Forms.Control) this.pnlRed, Ralvero.Common.UI.LinerPanelVerticalDock.Middle);
      // 
      // lr1
      // 
      this.lr1.BackColor = System.Drawing.Color.Transparent;
      this.lr1.Controls.Add((System.Windows.Forms.Control) this.linerPanel6);
      this.lr1.Dock = System.Windows.Forms.DockStyle.Fill;
      this.lr1.Header.FontSize = 0.0f;
      this.lr1.Header.ForeColor = System.Drawing.SystemColors.ControlText;
      this.lr1.Header.Padding = new System.Windows.Forms.Padding(0, 0, 4, 0);
      this.lr1.Header.Text = "";
      this.lr1.Header.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
      this.lr1.Header.Visible = false;
      this.lr1.Header.Width = 150;
      this.lr1.Location = new System.Drawing.Point(4, 4);
      this.lr1.Margin = new System.Windows.Forms.Padding(0);
      this.lr1.Name = "lr1";
      this.lr1.Size = new System.Drawing.Size(581, 35);
      this.lr1.TabIndex = 15;
      this.lr1.UnderlineColor = System.Drawing.SystemColors.ControlDark;
      this.lr1.UnderlineVisible = false;
      // 
      // linerPanel6
      // 
      this.linerPanel6.AutoSize = true;
      this.linerPanel6.BackColor = System.Drawing.Color.Transparent;
      this.linerPanel6.Controls.Add((System.Windows.Forms.Control) this.lblTimeToNextStop_suf);
      this.linerPanel6.Controls.Add((System.Windows.Forms.Control) this.lblTimeToNextStop);
      this.linerPanel6.Controls.Add((System.Windows.Forms.Control) this.lblTimeToNextStop_hd);
      this.linerPanel6.Header.FontSize = 0.0f;
      this.linerPanel6.Header.ForeColor = System.Drawing.SystemColors.ControlText;
      this.linerPanel6.Header.Padding = new System.Windows.Forms.Padding(0, 0, 4, 0);
      this.linerPanel6.Header.Text = "";
      this.linerPanel6.Header.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
      this.linerPanel6.Header.Visible = false;
      this.linerPanel6.Header.Width = 150;
      this.lr1.SetHorizontalDock((System.Windows.Forms.Control) this.linerPanel6, Ralvero.Common.UI.LinerPanelHorizontalDock.Center);
      this.linerPanel6.Location = new System.Drawing.Point(97, 0);
      this.linerPanel6.Margin = new System.Windows.Forms.Padding(0);
      this.linerPanel6.Name = "linerPanel6";
      this.linerPanel6.Size = new System.Drawing.Size(386, 35);
      this.linerPanel6.TabIndex = 16;
      this.linerPanel6.UnderlineColor = System.Drawing.SystemColors.ControlDark;
      this.linerPanel6.UnderlineVisible = false;
      this.lr1.SetVerticalDock((System.Windows.Forms.Control) this.linerPanel6, Ralvero.Common.UI.LinerPanelVerticalDock.Fill);
      // 
      // lblTimeToNextStop_suf
      // 
      this.lblTimeToNextStop_suf.Font = new System.Drawing.Font("MS UI Gothic", 12f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, (byte) 128);
      this.lblTimeToNextStop_suf.ForeColor = System.Drawing.Color.FromArgb(231, 78, 62);
      this.linerPanel6.SetHorizontalDock((System.Windows.Forms.Control) this.lblTimeToNextStop_suf, Ralvero.Common.UI.LinerPanelHorizontalDock.Fill);
      this.lblTimeToNextStop_suf.Location = new System.Drawing.Point(248, 0);
      this.lblTimeToNextStop_suf.Name = "lblTimeToNextStop_suf";
      this.lblTimeToNextStop_suf.Size = new System.Drawing.Size(98, 35);
      this.lblTimeToNextStop_suf.TabIndex = 6;
      this.lblTimeToNextStop_suf.Text = "||分||";
      this.lblTimeToNextStop_suf.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
      this.linerPanel6.SetVerticalDock((System.Windows.Forms.Control) this.lblTimeToNextStop_suf, Ralvero.Common.UI.LinerPanelVerticalDock.Fill);
      // 
      // lblTimeToNextStop
      // 
      this.lblTimeToNextStop.AutoSize = true;
      this.lblTimeToNextStop.Font = new System.Drawing.Font("MS UI Gothic", 21.75f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, (byte) 128);
      this.lblTimeToNextStop.ForeColor = System.Drawing.Color.FromArgb(231, 78, 62);
      this.linerPanel6.SetHorizontalDock((System.Windows.Forms.Control) this.lblTimeToNextStop, Ralvero.Common.UI.LinerPanelHorizontalDock.Fill);
      this.lblTimeToNextStop.Location = new System.Drawing.Point(190, 3);
      this.lblTimeToNextStop.Name = "lblTimeToNextStop";
      this.lblTimeToNextStop.Size = new System.Drawing.Size(58, 29);
      this.lblTimeToNextStop.TabIndex = 5;
      this.lblTimeToNextStop.Text = "000";
      this.lblTimeToNextStop.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
      this.linerPanel6.SetVerticalDock((System.Windows.Forms.Control) this.lblTimeToNextStop, Ralvero.Common.UI.LinerPanelVerticalDock.Middle);
      // 
      // lblTimeToNextStop_hd
      // 
      this.lblTimeToNextStop_hd.Font = new System.Drawing.Font("MS UI Gothic", 12f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, (byte) 128);
      this.lblTimeToNextStop_hd.ForeColor = System.Drawing.Color.FromArgb(231, 78, 62);
      this.linerPanel6.SetHorizontalDock((System.Windows.Forms.Control) this.lblTimeToNextStop_hd, Ralvero.Common.UI.LinerPanelHorizontalDock.Left);
      this.lblTimeToNextStop_hd.Location = new System.Drawing.Point(0, 0);
      this.lblTimeToNextStop_hd.Name = "lblTimeToNextStop_hd";
      this.lblTimeToNextStop_hd.Size = new System.Drawing.Size(190, 35);
      this.lblTimeToNextStop_hd.TabIndex = 7;
      this.lblTimeToNextStop_hd.Text = "||停止まで||";
      this.lblTimeToNextStop_hd.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
      this.linerPanel6.SetVerticalDock((System.Windows.Forms.Control) this.lblTimeToNextStop_hd, Ralvero.Common.UI.LinerPanelVerticalDock.Fill);
      // 
      // lr2
      // 
      this.lr2.BackColor = System.Drawing.Color.Transparent;
      this.lr2.Controls.Add((System.Windows.Forms.Control) this.lblTimeToNextStop_nov);
      this.lr2.Controls.Add((System.Windows.Forms.Control) this.lblTimeToNextStop_text);
      this.lr2.Dock = System.Windows.Forms.DockStyle.Fill;
      this.lr2.Header.FontSize = 0.0f;
      this.lr2.Header.ForeColor = System.Drawing.SystemColors.ControlText;
      this.lr2.Header.Padding = new System.Windows.Forms.Padding(0, 0, 4, 0);
      this.lr2.Header.Text = "";
      this.lr2.Header.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
      this.lr2.Header.Visible = false;
      this.lr2.Header.Width = 150;
      this.lr2.Location = new System.Drawing.Point(4, 4);
      this.lr2.Margin = new System.Windows.Forms.Padding(0);
      this.lr2.Name = "lr2";
      this.lr2.Size = new System.Drawing.Size(581, 35);
      this.lr2.TabIndex = 16;
      this.lr2.UnderlineColor = System.Drawing.SystemColors.ControlDark;
      this.lr2.UnderlineVisible = false;
      // 
      // lblTimeToNextStop_nov
      // 
      this.lblTimeToNextStop_nov.Font = new System.Drawing.Font("MS UI Gothic", 21.75f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, (byte) 128);
      this.lblTimeToNextStop_nov.ForeColor = System.Drawing.Color.FromArgb(231, 78, 62);
      this.lr2.SetHorizontalDock((System.Windows.Forms.Control) this.lblTimeToNextStop_nov, Ralvero.Common.UI.LinerPanelHorizontalDock.Fill);
      this.lblTimeToNextStop_nov.Location = new System.Drawing.Point(290, 0);
      this.lblTimeToNextStop_nov.Name = "lblTimeToNextStop_nov";
      this.lblTimeToNextStop_nov.Size = new System.Drawing.Size(291, 35);
      this.lblTimeToNextStop_nov.TabIndex = 7;
      this.lblTimeToNextStop_nov.Text = "-";
      this.lblTimeToNextStop_nov.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
      this.lr2.SetVerticalDock((System.Windows.Forms.Control) this.lblTimeToNextStop_nov, Ralvero.Common.UI.LinerPanelVerticalDock.Fill);
      // 
      // lblTimeToNextStop_text
      // 
      this.lblTimeToNextStop_text.Font = new System.Drawing.Font("MS UI Gothic", 12f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, (byte) 128);
      this.lblTimeToNextStop_text.ForeColor = System.Drawing.Color.FromArgb(231, 78, 62);
      this.lr2.SetHorizontalDock((System.Windows.Forms.Control) this.lblTimeToNextStop_text, Ralvero.Common.UI.LinerPanelHorizontalDock.Fill);
      this.lblTimeToNextStop_text.Location = new System.Drawing.Point(0, 0);
      this.lblTimeToNextStop_text.Name = "lblTimeToNextStop_text";
      this.lblTimeToNextStop_text.Size = new System.Drawing.Size(290, 35);
      this.lblTimeToNextStop_text.TabIndex = 6;
      this.lblTimeToNextStop_text.Text = "***";
      this.lblTimeToNextStop_text.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
      this.lr2.SetVerticalDock((System.Windows.Forms.Control) this.lblTimeToNextStop_text, Ralvero.Common.UI.LinerPanelVerticalDock.Fill);
      // 
      // panel6
      // 
      this.panel6.Controls.Add((System.Windows.Forms.Control) this.lblProcessInfo);
      this.panel6.Dock = System.Windows.Forms.DockStyle.Bottom;
      this.panel6.Location = new System.Drawing.Point(5, 139);
      this.panel6.Name = "panel6";
      this.panel6.Padding = new System.Windows.Forms.Padding(40, 0, 0, 0);
      this.panel6.Size = new System.Drawing.Size(1250, 26);
      this.panel6.TabIndex = 15;
      // 
      // lblProcessInfo
      // 
      this.lblProcessInfo.Dock = System.Windows.Forms.DockStyle.Fill;
      this.lblProcessInfo.Font = new System.Drawing.Font("MS UI Gothic", 12f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, (byte) 128);
      this.lblProcessInfo.Location = new System.Drawing.Point(40, 0);
      this.lblProcessInfo.Name = "lblProcessInfo";
      this.lblProcessInfo.Size = new System.Drawing.Size(1210, 26);
      this.lblProcessInfo.TabIndex = 18;
      this.lblProcessInfo.Text = "154-27-72430, LNC##, T0000";
      this.lblProcessInfo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
      // 
      // linerPanel3
      // 
      this.linerPanel3.Controls.Add((System.Windows.Forms.Control) this.lm1);
      this.linerPanel3.Controls.Add((System.Windows.Forms.Control) this.panel1);
      this.linerPanel3.Controls.Add((System.Windows.Forms.Control) this.pnlMcStateColor);
      this.linerPanel3.Dock = System.Windows.Forms.DockStyle.Top;
      this.linerPanel3.Header.FontSize = 0.0f;
      this.linerPanel3.Header.ForeColor = System.Drawing.SystemColors.ControlText;
      this.linerPanel3.Header.Padding = new System.Windows.Forms.Padding(0, 0, 4, 0);
      this.linerPanel3.Header.Text = "";
      this.linerPanel3.Header.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
      this.linerPanel3.Header.Visible = false;
      this.linerPanel3.Header.Width = 150;
      this.linerPanel3.Location = new System.Drawing.Point(5, 5);
      this.linerPanel3.Margin = new System.Windows.Forms.Padding(0);
      this.linerPanel3.Name = "linerPanel3";
      this.linerPanel3.Size = new System.Drawing.Size(1250, 32);
      this.linerPanel3.TabIndex = 14;
      this.linerPanel3.UnderlineColor = System.Drawing.SystemColors.ControlDark;
      this.linerPanel3.UnderlineVisible = false;
      // 
      // lm1
      // 
      this.lm1.BackColor = System.Drawing.Color.FromArgb(70, 77, 87);
      this.lm1.Controls.Add((System.Windows.Forms.Control) this.btnManual);
      this.lm1.Header.FontSize = 0.0f;
      this.lm1.Header.ForeColor = System.Drawing.SystemColors.ControlText;
      this.lm1.Header.Padding = new System.Windows.Forms.Padding(0, 0, 4, 0);
      this.lm1.Header.Text = "";
      this.lm1.Header.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
      this.lm1.Header.Visible = false;
      this.lm1.Header.Width = 150;
      this.linerPanel3.SetHorizontalDock((System.Windows.Forms.Control) this.lm1, Ralvero.Common.UI.LinerPanelHorizontalDock.Left);
      this.lm1.Location = new System.Drawing.Point(1218, 0);
      this.lm1.Margin = new System.Windows.Forms.Padding(0);
      this.lm1.Name = "lm1";
      this.lm1.Size = new System.Drawing.Size(32, 32);
      this.lm1.TabIndex = 15;
      this.lm1.UnderlineColor = System.Drawing.SystemColors.ControlDark;
      this.lm1.UnderlineVisible = false;
      this.linerPanel3.SetVerticalDock((System.Windows.Forms.Control) this.lm1, Ralvero.Common.UI.LinerPanelVerticalDock.Fill);
      // 
      // btnManual
      // 
      this.btnManual.FlatAppearance.BorderSize = 0;
      this.btnManual.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
      this.lm1.SetHorizontalDock((System.Windows.Forms.Control) this.btnManual, Ralvero.Common.UI.LinerPanelHorizontalDock.Fill);
      this.btnManual.Image = (System.Drawing.Image) Resources.OperationManualImg32;
      this.btnManual.Location = new System.Drawing.Point(0, 0);
      this.btnManual.Name = "btnManual";
      this.btnManual.Size = new System.Drawing.Size(32, 32);
      this.btnManual.TabIndex = 20;
      this.btnManual.UseVisualStyleBackColor = true;
      this.lm1.SetVerticalDock((System.Windows.Forms.Control) this.btnManual, Ralvero.Common.UI.LinerPanelVerticalDock.Fill);
      this.btnManual.Click += new System.EventHandler(this.imgManual_Click);
      // 
      // panel1
      // 
      this.panel1.Controls.Add((System.Windows.Forms.Control) this.lblMcName);
      this.linerPanel3.SetHorizontalDock((System.Windows.Forms.Control) this.panel1, Ralvero.Common.UI.LinerPanelHorizontalDock.Fill);
      this.panel1.Location = new System.Drawing.Point(32, 0);
      this.panel1.Name = "panel1";
      this.panel1.Padding = new System.Windows.Forms.Padding(1);
      this.panel1.Size = new System.Drawing.Size(1186, 32);
      this.panel1.TabIndex = 2;
      this.linerPanel3.SetVerticalDock((System.Windows.Forms.Control) this.panel1, Ralvero.Common.UI.LinerPanelVerticalDock.Fill);
      // 
      // lblMcName
      // 
      this.lblMcName.Dock = System.Windows.Forms.DockStyle.Fill;
      this.lblMcName.Font = new System.Drawing.Font("MS UI Gothic", 18f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, (byte) 128);
      this.lblMcName.Location = new System.Drawing.Point(1, 1);
      this.lblMcName.MinimumSize = new System.Drawing.Size(330, 0);
      this.lblMcName.Name = "lblMcName";
      this.lblMcName.Size = new System.Drawing.Size(1184, 30);
      this.lblMcName.TabIndex = 10;
      this.lblMcName.Text = "||設備名AAA||";
      this.lblMcName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
      // 
      // pnlMcStateColor
      // 
      this.pnlMcStateColor.AutoScrollControlIntoView = true;
      this.pnlMcStateColor.BackColor = System.Drawing.Color.Transparent;
      this.pnlMcStateColor.BorderColor = System.Drawing.Color.Black;
      this.pnlMcStateColor.BorderStyle = System.Drawing.Drawing2D.DashStyle.Custom;
      this.pnlMcStateColor.BorderWidth = 1;
      this.pnlMcStateColor.Controls.Add((System.Windows.Forms.Control) this.linerPanel7);
      this.pnlMcStateColor.Curvature = 32;
      this.pnlMcStateColor.Cutting = 0;
      this.pnlMcStateColor.FillColor = System.Drawing.Color.Gray;
      this.pnlMcStateColor.FillColor2 = System.Drawing.Color.Gray;
      this.pnlMcStateColor.FillColor2Position = 0.5f;
      this.pnlMcStateColor.FillColor3 = System.Drawing.Color.Empty;
      this.pnlMcStateColor.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal;
      this.linerPanel3.SetHorizontalDock((System.Windows.Forms.Control) this.pnlMcStateColor, Ralvero.Common.UI.LinerPanelHorizontalDock.Left);
      this.pnlMcStateColor.Location = new System.Drawing.Point(0, 0);
      this.pnlMcStateColor.MouseDownBackColor = System.Drawing.Color.Empty;
      this.pnlMcStateColor.MouseOverBackColor = System.Drawing.Color.Empty;
      this.pnlMcStateColor.MouseWheelEnabled = true;
      this.pnlMcStateColor.Name = "pnlMcStateColor";
      this.pnlMcStateColor.SeparatorColor = System.Drawing.SystemColors.ControlDark;
      this.pnlMcStateColor.SeparatorWidth = 1;
      this.pnlMcStateColor.ShowHSeparator = false;
      this.pnlMcStateColor.ShowVSeparator = false;
      this.pnlMcStateColor.Size = new System.Drawing.Size(32, 32);
      this.pnlMcStateColor.TabIndex = 1;
      this.pnlMcStateColor.UseCurvatureLeftBottom = true;
      this.pnlMcStateColor.UseCurvatureLeftTop = true;
      this.pnlMcStateColor.UseCurvatureRightBottom = true;
      this.pnlMcStateColor.UseCurvatureRightTop = true;
      this.pnlMcStateColor.UseCuttingLeftBottom = true;
      this.pnlMcStateColor.UseCuttingLeftTop = true;
      this.pnlMcStateColor.UseCuttingRightBottom = true;
      this.pnlMcStateColor.UseCuttingRightTop = true;
      this.linerPanel3.SetVerticalDock((System.Windows.Forms.Control) this.pnlMcStateColor, Ralvero.Common.UI.LinerPanelVerticalDock.Middle);
      // 
      // linerPanel7
      // 
      this.linerPanel7.Controls.Add((System.Windows.Forms.Control) this.lblOrderNo);
      this.linerPanel7.Dock = System.Windows.Forms.DockStyle.Fill;
      this.linerPanel7.Header.FontSize = 0.0f;
      this.linerPanel7.Header.ForeColor = System.Drawing.SystemColors.ControlText;
      this.linerPanel7.Header.Padding = new System.Windows.Forms.Padding(0, 0, 4, 0);
      this.linerPanel7.Header.Text = "";
      this.linerPanel7.Header.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
      this.linerPanel7.Header.Visible = false;
      this.linerPanel7.Header.Width = 150;
      this.linerPanel7.Location = new System.Drawing.Point(0, 0);
      this.linerPanel7.Name = "linerPanel7";
      this.linerPanel7.Size = new System.Drawing.Size(32, 32);
      this.linerPanel7.TabIndex = 1;
      this.linerPanel7.UnderlineColor = System.Drawing.SystemColors.ControlDark;
      this.linerPanel7.UnderlineVisible = false;
      // 
      // lblOrderNo
      // 
      this.lblOrderNo.AutoSize = true;
      this.lblOrderNo.Font = new System.Drawing.Font("MS UI Gothic", 12f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, (byte) 128);
      this.linerPanel7.SetHorizontalDock((System.Windows.Forms.Control) this.lblOrderNo, Ralvero.Common.UI.LinerPanelHorizontalDock.Center);
      this.lblOrderNo.Location = new System.Drawing.Point(5, 8);
      this.lblOrderNo.Name = "lblOrderNo";
      this.lblOrderNo.Size = new System.Drawing.Size(23, 16);
      this.lblOrderNo.TabIndex = 0;
      this.lblOrderNo.Text = "99";
      this.lblOrderNo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
      this.linerPanel7.SetVerticalDock((System.Windows.Forms.Control) this.lblOrderNo, Ralvero.Common.UI.LinerPanelVerticalDock.Middle);
      // 
      // ctrlChart
      // 
      this.ctrlChart.ChartMinDate = new System.DateTime(0L);
      this.ctrlChart.Dock = System.Windows.Forms.DockStyle.Bottom;
      this.ctrlChart.Location = new System.Drawing.Point(10, 183);
      this.ctrlChart.Name = "ctrlChart";
      this.ctrlChart.Size = new System.Drawing.Size(1260, 65);
      this.ctrlChart.TabIndex = 23;
      // 
      // McStateCompactCtl
      // 
      this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None;
      this.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink;
      this.Controls.Add((System.Windows.Forms.Control) this.p1);
      this.Font = new System.Drawing.Font("MS UI Gothic", 11.25f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, (byte) 128);
      this.Margin = new System.Windows.Forms.Padding(0);
      this.MinimumSize = new System.Drawing.Size(200, 0);
      this.Name = nameof (McStateCompactCtl);
      this.Size = new System.Drawing.Size(1280, 253);
      this.p1.ResumeLayout(false);
      this.pnlMain.ResumeLayout(false);
      this.linerPanel4.ResumeLayout(false);
      this.tableLayoutPanel2.ResumeLayout(false);
      this.panel5.ResumeLayout(false);
      this.pnlGreen.ResumeLayout(false);
      this.lg1.ResumeLayout(false);
      this.lg1.PerformLayout();
      this.linerPanel2.ResumeLayout(false);
      this.linerPanel2.PerformLayout();
      this.lg2.ResumeLayout(false);
      this.panel4.ResumeLayout(false);
      this.pnlWorkingTime.ResumeLayout(false);
      this.lb1.ResumeLayout(false);
      this.lb1.PerformLayout();
      this.linerPanel5.ResumeLayout(false);
      this.linerPanel5.PerformLayout();
      this.lb2.ResumeLayout(false);
      this.panel3.ResumeLayout(false);
      this.pnlPauseReason.ResumeLayout(false);
      this.linerPanel1.ResumeLayout(false);
      this.panel2.ResumeLayout(false);
      this.pnlRed.ResumeLayout(false);
      this.lr1.ResumeLayout(false);
      this.lr1.PerformLayout();
      this.linerPanel6.ResumeLayout(false);
      this.linerPanel6.PerformLayout();
      this.lr2.ResumeLayout(false);
      this.panel6.ResumeLayout(false);
      this.linerPanel3.ResumeLayout(false);
      this.lm1.ResumeLayout(false);
      this.panel1.ResumeLayout(false);
      this.pnlMcStateColor.ResumeLayout(false);
      this.linerPanel7.ResumeLayout(false);
      this.linerPanel7.PerformLayout();
      this.ResumeLayout(false);
      this.PerformLayout();
    }
  }
}
