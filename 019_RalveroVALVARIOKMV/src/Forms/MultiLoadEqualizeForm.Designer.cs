namespace Ralvero.VALVARIO.KMV.Forms;

partial class MultiLoadEqualizeForm
{
    private System.ComponentModel.IContainer components;
    private Ralvero.Common.UI.PanelEx pnlInfo;
    private Ralvero.VALVARIO.KMLib.Controls.KmSplitContainer split;
    private System.Windows.Forms.Label capPgNo;
    private System.Windows.Forms.Panel panel13;
    private Ralvero.VALVARIO.KMV.Controls.LoadEqualizeResultCtrl ctrlResult;
    private System.Windows.Forms.Label label2;
    private System.Windows.Forms.Panel panel16;
    private Ralvero.Common.UI.Editor editor;
    private Ralvero.VALVARIO.KMLib.Controls.PrimaryButton btnRefleshGraph;
    private System.Windows.Forms.Panel panel5;
    private Ralvero.Common.UI.LinerPanel linerPanel3;
    private Ralvero.VALVARIO.KMLib.Controls.KmButton btnProcessList;
    private Ralvero.Common.UI.Caption caption3;
    private System.Windows.Forms.DateTimePicker dtpEnd;
    private System.Windows.Forms.DateTimePicker dtpStart;
    private Ralvero.Common.UI.Caption caption4;
    private Ralvero.VALVARIO.KMLib.Controls.KmButton btnSelectMcs;
    private Ralvero.Common.UI.Caption caption2;
    private Ralvero.Common.UI.LinerPanel linerPanel5;
    private Ralvero.Common.UI.LinerPanel linerPanel7;
    private Ralvero.Common.UI.LinerPanel linerPanel6;
    private Ralvero.Common.UI.LinerPanel linerPanel8;
    private Ralvero.VALVARIO.KMLib.Controls.KmPictureBox picDate;
    private Ralvero.Common.UI.LinerPanel linerPanel2;
    private System.Windows.Forms.Label lblMc;
    private Ralvero.Common.UI.LinerPanel linerPanel1;
    private System.Windows.Forms.Label lblProcess;
    private Ralvero.Common.UI.LinerPanel linerPanel13;
    private Ralvero.VALVARIO.KMLib.Controls.PrimaryButton btnCalcPg;
    private Ralvero.Common.UI.LinerPanel linerPanel14;
    private Ralvero.VALVARIO.KMLib.Controls.PrimaryButton btnPrgOut;
    private Ralvero.Common.UI.LinerPanel panel2;
    private Ralvero.VALVARIO.KMV.Controls.LoadEqualizeTab tab;
    private Ralvero.VALVARIO.KMLib.Controls.ItemsGetAndSelectCtrl processEndsCtrl;

    protected override void Dispose( bool disposing )
    {
        if ( disposing && components != null )
        {
            components.Dispose();
        }
        base.Dispose( disposing );
    }

    private void InitializeComponent()
    {
        this.components = new System.ComponentModel.Container();
        System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(MultiLoadEqualizeForm));
        this.btnRefleshGraph = new Ralvero.VALVARIO.KMLib.Controls.PrimaryButton();
        this.panel5 = new System.Windows.Forms.Panel();
        this.linerPanel3 = new Ralvero.Common.UI.LinerPanel();
        this.btnProcessList = new Ralvero.VALVARIO.KMLib.Controls.KmButton();
        this.linerPanel1 = new Ralvero.Common.UI.LinerPanel();
        this.lblProcess = new System.Windows.Forms.Label();
        this.caption3 = new Ralvero.Common.UI.Caption();
        this.linerPanel7 = new Ralvero.Common.UI.LinerPanel();
        this.dtpEnd = new System.Windows.Forms.DateTimePicker();
        this.linerPanel8 = new Ralvero.Common.UI.LinerPanel();
        this.picDate = new Ralvero.VALVARIO.KMLib.Controls.KmPictureBox();
        this.linerPanel6 = new Ralvero.Common.UI.LinerPanel();
        this.dtpStart = new System.Windows.Forms.DateTimePicker();
        this.caption4 = new Ralvero.Common.UI.Caption();
        this.linerPanel2 = new Ralvero.Common.UI.LinerPanel();
        this.btnSelectMcs = new Ralvero.VALVARIO.KMLib.Controls.KmButton();
        this.lblMc = new System.Windows.Forms.Label();
        this.caption2 = new Ralvero.Common.UI.Caption();
        this.pnlInfo = new Ralvero.Common.UI.PanelEx();
        this.split = new Ralvero.VALVARIO.KMLib.Controls.KmSplitContainer();
        this.tab = new Ralvero.VALVARIO.KMV.Controls.LoadEqualizeTab();
        this.linerPanel13 = new Ralvero.Common.UI.LinerPanel();
        this.btnCalcPg = new Ralvero.VALVARIO.KMLib.Controls.PrimaryButton();
        this.capPgNo = new System.Windows.Forms.Label();
        this.panel13 = new System.Windows.Forms.Panel();
        this.ctrlResult = new Ralvero.VALVARIO.KMV.Controls.LoadEqualizeResultCtrl();
        this.linerPanel14 = new Ralvero.Common.UI.LinerPanel();
        this.panel2 = new Ralvero.Common.UI.LinerPanel();
        this.btnPrgOut = new Ralvero.VALVARIO.KMLib.Controls.PrimaryButton();
        this.panel16 = new System.Windows.Forms.Panel();
        this.label2 = new System.Windows.Forms.Label();
        this.editor = new Ralvero.Common.UI.Editor(this.components);
        this.linerPanel5 = new Ralvero.Common.UI.LinerPanel();
        this.processEndsCtrl = new Ralvero.VALVARIO.KMLib.Controls.ItemsGetAndSelectCtrl();
        this.pnlConfig.SuspendLayout();
        this.pnlMain.SuspendLayout();
        this.pnlConfigTool.SuspendLayout();
        this.panel5.SuspendLayout();
        this.linerPanel3.SuspendLayout();
        this.linerPanel1.SuspendLayout();
        this.linerPanel7.SuspendLayout();
        this.linerPanel8.SuspendLayout();
        ((System.ComponentModel.ISupportInitialize)(this.picDate)).BeginInit();
        this.linerPanel6.SuspendLayout();
        this.linerPanel2.SuspendLayout();
        this.pnlInfo.SuspendLayout();
        ((System.ComponentModel.ISupportInitialize)(this.split)).BeginInit();
        this.split.Panel1.SuspendLayout();
        this.split.Panel2.SuspendLayout();
        this.split.SuspendLayout();
        this.linerPanel13.SuspendLayout();
        this.panel13.SuspendLayout();
        this.linerPanel14.SuspendLayout();
        this.panel2.SuspendLayout();
        this.linerPanel5.SuspendLayout();
        this.SuspendLayout();
        // 
        // pnlConfig
        // 
        this.pnlConfig.BackColor = System.Drawing.Color.Transparent;
        this.pnlConfig.Controls.Add(this.processEndsCtrl);
        this.pnlConfig.Controls.Add(this.panel5);
        this.pnlConfig.Size = new System.Drawing.Size(250, 671);
        // 
        // pnlMain
        // 
        this.pnlMain.Controls.Add(this.pnlInfo);
        this.pnlMain.Location = new System.Drawing.Point(260, 0);
        this.pnlMain.Size = new System.Drawing.Size(1004, 761);
        // 
        // pnlConfigTool
        // 
        this.pnlConfigTool.Controls.Add(this.linerPanel5);
        // 
        // pnlBottom
        // 
        this.pnlBottom.Size = new System.Drawing.Size(1264, 0);
        // 
        // btnRefleshGraph
        // 
        this.btnRefleshGraph.BackColor = System.Drawing.Color.Transparent;
        this.btnRefleshGraph.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("btnRefleshGraph.BackgroundImage")));
        this.btnRefleshGraph.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch;
        this.btnRefleshGraph.Font = new System.Drawing.Font("Meiryo UI", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
        this.linerPanel5.SetHorizontalDock(this.btnRefleshGraph, Ralvero.Common.UI.LinerPanelHorizontalDock.Center);
        this.btnRefleshGraph.Image = global::Ralvero.VALVARIO.KMV.Properties.Resources.Graph24;
        this.btnRefleshGraph.Location = new System.Drawing.Point(35, 5);
        this.btnRefleshGraph.Name = "btnRefleshGraph";
        this.btnRefleshGraph.Size = new System.Drawing.Size(180, 50);
        this.btnRefleshGraph.TabIndex = 2;
        this.btnRefleshGraph.Text = "||グラフ表示||";
        this.linerPanel5.SetVerticalDock(this.btnRefleshGraph, Ralvero.Common.UI.LinerPanelVerticalDock.Center);
        this.btnRefleshGraph.Click += new System.EventHandler(this.btnRefleshGraph_Click);
        // 
        // panel5
        // 
        this.panel5.AutoSize = true;
        this.panel5.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink;
        this.panel5.Controls.Add(this.linerPanel3);
        this.panel5.Controls.Add(this.linerPanel1);
        this.panel5.Controls.Add(this.caption3);
        this.panel5.Controls.Add(this.linerPanel7);
        this.panel5.Controls.Add(this.linerPanel8);
        this.panel5.Controls.Add(this.linerPanel6);
        this.panel5.Controls.Add(this.caption4);
        this.panel5.Controls.Add(this.linerPanel2);
        this.panel5.Controls.Add(this.lblMc);
        this.panel5.Controls.Add(this.caption2);
        this.panel5.Dock = System.Windows.Forms.DockStyle.Top;
        this.panel5.Location = new System.Drawing.Point(6, 6);
        this.panel5.Name = "panel5";
        this.panel5.Padding = new System.Windows.Forms.Padding(5);
        this.panel5.Size = new System.Drawing.Size(238, 295);
        this.panel5.TabIndex = 2;
        // 
        // linerPanel3
        // 
        this.linerPanel3.Controls.Add(this.btnProcessList);
        this.linerPanel3.Dock = System.Windows.Forms.DockStyle.Top;
        this.linerPanel3.Header.FontSize = 0F;
        this.linerPanel3.Header.ForeColor = System.Drawing.SystemColors.ControlText;
        this.linerPanel3.Header.Padding = new System.Windows.Forms.Padding(0, 0, 4, 0);
        this.linerPanel3.Header.Text = "";
        this.linerPanel3.Header.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
        this.linerPanel3.Header.Visible = false;
        this.linerPanel3.Header.Width = 150;
        this.linerPanel3.Location = new System.Drawing.Point(5, 260);
        this.linerPanel3.Name = "linerPanel3";
        this.linerPanel3.Padding = new System.Windows.Forms.Padding(10, 0, 0, 0);
        this.linerPanel3.Size = new System.Drawing.Size(228, 30);
        this.linerPanel3.TabIndex = 6;
        this.linerPanel3.UnderlineColor = System.Drawing.SystemColors.ControlDark;
        this.linerPanel3.UnderlineVisible = false;
        // 
        // btnProcessList
        // 
        this.btnProcessList.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("btnProcessList.BackgroundImage")));
        this.btnProcessList.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch;
        this.btnProcessList.BackgroundSize = 0;
        this.btnProcessList.DisabledImage = null;
        this.btnProcessList.EnabledImage = null;
        this.btnProcessList.FillColor = System.Drawing.Color.Transparent;
        this.btnProcessList.FillColor2 = System.Drawing.Color.Transparent;
        this.btnProcessList.FlatAppearance.BorderSize = 0;
        this.linerPanel3.SetHorizontalDock(this.btnProcessList, Ralvero.Common.UI.LinerPanelHorizontalDock.Right);
        this.btnProcessList.Location = new System.Drawing.Point(89, 0);
        this.btnProcessList.Name = "btnProcessList";
        this.btnProcessList.Size = new System.Drawing.Size(139, 30);
        this.btnProcessList.Style = Ralvero.Common.UI.ButtonStyle.Normal;
        this.btnProcessList.TabIndex = 0;
        this.btnProcessList.Text = "||工程選択||";
        this.btnProcessList.UseVisualStyleBackColor = true;
        this.linerPanel3.SetVerticalDock(this.btnProcessList, Ralvero.Common.UI.LinerPanelVerticalDock.Fill);
        this.btnProcessList.Click += new System.EventHandler(this.btnProcessList_Click);
        // 
        // linerPanel1
        // 
        this.linerPanel1.Controls.Add(this.lblProcess);
        this.linerPanel1.Dock = System.Windows.Forms.DockStyle.Top;
        this.linerPanel1.Header.FontSize = 0F;
        this.linerPanel1.Header.ForeColor = System.Drawing.SystemColors.ControlText;
        this.linerPanel1.Header.Padding = new System.Windows.Forms.Padding(0, 0, 4, 0);
        this.linerPanel1.Header.Text = "";
        this.linerPanel1.Header.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
        this.linerPanel1.Header.Visible = false;
        this.linerPanel1.Header.Width = 150;
        this.linerPanel1.Location = new System.Drawing.Point(5, 200);
        this.linerPanel1.Margin = new System.Windows.Forms.Padding(0);
        this.linerPanel1.Name = "linerPanel1";
        this.linerPanel1.Padding = new System.Windows.Forms.Padding(10, 0, 0, 0);
        this.linerPanel1.Size = new System.Drawing.Size(228, 60);
        this.linerPanel1.TabIndex = 47;
        this.linerPanel1.UnderlineColor = System.Drawing.SystemColors.ControlDark;
        this.linerPanel1.UnderlineVisible = false;
        // 
        // lblProcess
        // 
        this.linerPanel1.SetHorizontalDock(this.lblProcess, Ralvero.Common.UI.LinerPanelHorizontalDock.Fill);
        this.lblProcess.Location = new System.Drawing.Point(10, 0);
        this.lblProcess.Name = "lblProcess";
        this.lblProcess.Size = new System.Drawing.Size(218, 60);
        this.lblProcess.TabIndex = 1;
        this.lblProcess.Text = "***";
        this.lblProcess.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
        this.linerPanel1.SetVerticalDock(this.lblProcess, Ralvero.Common.UI.LinerPanelVerticalDock.Fill);
        // 
        // caption3
        // 
        this.caption3.CaptionBackColor = System.Drawing.Color.Empty;
        this.caption3.Dock = System.Windows.Forms.DockStyle.Top;
        this.caption3.Location = new System.Drawing.Point(5, 174);
        this.caption3.Name = "caption3";
        this.caption3.Size = new System.Drawing.Size(228, 26);
        this.caption3.Style = Ralvero.Common.UI.CaptionStyle.Normal;
        this.caption3.TabIndex = 3;
        this.caption3.TabStop = false;
        this.caption3.Text = "||対象工程||";
        // 
        // linerPanel7
        // 
        this.linerPanel7.AutoSize = true;
        this.linerPanel7.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink;
        this.linerPanel7.Controls.Add(this.dtpEnd);
        this.linerPanel7.Dock = System.Windows.Forms.DockStyle.Top;
        this.linerPanel7.Header.FontSize = 0F;
        this.linerPanel7.Header.ForeColor = System.Drawing.SystemColors.ControlText;
        this.linerPanel7.Header.Padding = new System.Windows.Forms.Padding(0, 0, 4, 0);
        this.linerPanel7.Header.Text = "";
        this.linerPanel7.Header.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
        this.linerPanel7.Header.Visible = false;
        this.linerPanel7.Header.Width = 150;
        this.linerPanel7.Location = new System.Drawing.Point(5, 147);
        this.linerPanel7.Margin = new System.Windows.Forms.Padding(0);
        this.linerPanel7.Name = "linerPanel7";
        this.linerPanel7.Padding = new System.Windows.Forms.Padding(10, 0, 0, 0);
        this.linerPanel7.Size = new System.Drawing.Size(228, 27);
        this.linerPanel7.TabIndex = 44;
        this.linerPanel7.UnderlineColor = System.Drawing.SystemColors.ControlDark;
        this.linerPanel7.UnderlineVisible = false;
        // 
        // dtpEnd
        // 
        this.dtpEnd.Format = System.Windows.Forms.DateTimePickerFormat.Short;
        this.linerPanel7.SetHorizontalDock(this.dtpEnd, Ralvero.Common.UI.LinerPanelHorizontalDock.Fill);
        this.dtpEnd.Location = new System.Drawing.Point(10, 2);
        this.dtpEnd.Name = "dtpEnd";
        this.dtpEnd.Size = new System.Drawing.Size(218, 22);
        this.dtpEnd.TabIndex = 10;
        this.linerPanel7.SetVerticalDock(this.dtpEnd, Ralvero.Common.UI.LinerPanelVerticalDock.Center);
        this.dtpEnd.ValueChanged += new System.EventHandler(this.ctrl_Change);
        // 
        // linerPanel8
        // 
        this.linerPanel8.AutoSize = true;
        this.linerPanel8.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink;
        this.linerPanel8.Controls.Add(this.picDate);
        this.linerPanel8.Dock = System.Windows.Forms.DockStyle.Top;
        this.linerPanel8.Header.FontSize = 0F;
        this.linerPanel8.Header.ForeColor = System.Drawing.SystemColors.ControlText;
        this.linerPanel8.Header.Padding = new System.Windows.Forms.Padding(0, 0, 4, 0);
        this.linerPanel8.Header.Text = "";
        this.linerPanel8.Header.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
        this.linerPanel8.Header.Visible = false;
        this.linerPanel8.Header.Width = 150;
        this.linerPanel8.Location = new System.Drawing.Point(5, 127);
        this.linerPanel8.Margin = new System.Windows.Forms.Padding(0);
        this.linerPanel8.Name = "linerPanel8";
        this.linerPanel8.Padding = new System.Windows.Forms.Padding(10, 0, 0, 0);
        this.linerPanel8.Size = new System.Drawing.Size(228, 20);
        this.linerPanel8.TabIndex = 45;
        this.linerPanel8.UnderlineColor = System.Drawing.SystemColors.ControlDark;
        this.linerPanel8.UnderlineVisible = false;
        // 
        // picDate
        // 
        this.picDate.DarkModeImageInvert = true;
        this.linerPanel8.SetHorizontalDock(this.picDate, Ralvero.Common.UI.LinerPanelHorizontalDock.Center);
        this.picDate.Image = global::Ralvero.VALVARIO.KMV.Properties.Resources.ArrowBottom14B;
        this.picDate.Location = new System.Drawing.Point(112, 3);
        this.picDate.Name = "picDate";
        this.picDate.Size = new System.Drawing.Size(14, 14);
        this.picDate.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize;
        this.picDate.TabIndex = 4;
        this.picDate.TabStop = false;
        this.linerPanel8.SetVerticalDock(this.picDate, Ralvero.Common.UI.LinerPanelVerticalDock.Center);
        // 
        // linerPanel6
        // 
        this.linerPanel6.AutoSize = true;
        this.linerPanel6.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink;
        this.linerPanel6.Controls.Add(this.dtpStart);
        this.linerPanel6.Dock = System.Windows.Forms.DockStyle.Top;
        this.linerPanel6.Header.FontSize = 0F;
        this.linerPanel6.Header.ForeColor = System.Drawing.SystemColors.ControlText;
        this.linerPanel6.Header.Padding = new System.Windows.Forms.Padding(0, 0, 4, 0);
        this.linerPanel6.Header.Text = "";
        this.linerPanel6.Header.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
        this.linerPanel6.Header.Visible = false;
        this.linerPanel6.Header.Width = 150;
        this.linerPanel6.Location = new System.Drawing.Point(5, 100);
        this.linerPanel6.Margin = new System.Windows.Forms.Padding(0);
        this.linerPanel6.Name = "linerPanel6";
        this.linerPanel6.Padding = new System.Windows.Forms.Padding(10, 0, 0, 0);
        this.linerPanel6.Size = new System.Drawing.Size(228, 27);
        this.linerPanel6.TabIndex = 43;
        this.linerPanel6.UnderlineColor = System.Drawing.SystemColors.ControlDark;
        this.linerPanel6.UnderlineVisible = false;
        // 
        // dtpStart
        // 
        this.dtpStart.Format = System.Windows.Forms.DateTimePickerFormat.Short;
        this.linerPanel6.SetHorizontalDock(this.dtpStart, Ralvero.Common.UI.LinerPanelHorizontalDock.Fill);
        this.dtpStart.Location = new System.Drawing.Point(10, 2);
        this.dtpStart.Name = "dtpStart";
        this.dtpStart.Size = new System.Drawing.Size(218, 22);
        this.dtpStart.TabIndex = 8;
        this.linerPanel6.SetVerticalDock(this.dtpStart, Ralvero.Common.UI.LinerPanelVerticalDock.Center);
        this.dtpStart.ValueChanged += new System.EventHandler(this.ctrl_Change);
        // 
        // caption4
        // 
        this.caption4.CaptionBackColor = System.Drawing.Color.Empty;
        this.caption4.Dock = System.Windows.Forms.DockStyle.Top;
        this.caption4.Location = new System.Drawing.Point(5, 74);
        this.caption4.Name = "caption4";
        this.caption4.Size = new System.Drawing.Size(228, 26);
        this.caption4.Style = Ralvero.Common.UI.CaptionStyle.Normal;
        this.caption4.TabIndex = 4;
        this.caption4.TabStop = false;
        this.caption4.Text = "||対象期間||";
        // 
        // linerPanel2
        // 
        this.linerPanel2.Controls.Add(this.btnSelectMcs);
        this.linerPanel2.Dock = System.Windows.Forms.DockStyle.Top;
        this.linerPanel2.Header.FontSize = 0F;
        this.linerPanel2.Header.ForeColor = System.Drawing.SystemColors.ControlText;
        this.linerPanel2.Header.Padding = new System.Windows.Forms.Padding(0, 0, 4, 0);
        this.linerPanel2.Header.Text = "";
        this.linerPanel2.Header.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
        this.linerPanel2.Header.Visible = false;
        this.linerPanel2.Header.Width = 150;
        this.linerPanel2.Location = new System.Drawing.Point(5, 44);
        this.linerPanel2.Name = "linerPanel2";
        this.linerPanel2.Padding = new System.Windows.Forms.Padding(10, 0, 0, 0);
        this.linerPanel2.Size = new System.Drawing.Size(228, 30);
        this.linerPanel2.TabIndex = 46;
        this.linerPanel2.UnderlineColor = System.Drawing.SystemColors.ControlDark;
        this.linerPanel2.UnderlineVisible = false;
        // 
        // btnSelectMcs
        // 
        this.btnSelectMcs.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("btnSelectMcs.BackgroundImage")));
        this.btnSelectMcs.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch;
        this.btnSelectMcs.BackgroundSize = 0;
        this.btnSelectMcs.DisabledImage = null;
        this.btnSelectMcs.EnabledImage = null;
        this.btnSelectMcs.FillColor = System.Drawing.Color.Transparent;
        this.btnSelectMcs.FillColor2 = System.Drawing.Color.Transparent;
        this.btnSelectMcs.FlatAppearance.BorderSize = 0;
        this.linerPanel2.SetHorizontalDock(this.btnSelectMcs, Ralvero.Common.UI.LinerPanelHorizontalDock.Right);
        this.btnSelectMcs.Location = new System.Drawing.Point(89, 0);
        this.btnSelectMcs.Name = "btnSelectMcs";
        this.btnSelectMcs.Size = new System.Drawing.Size(139, 30);
        this.btnSelectMcs.Style = Ralvero.Common.UI.ButtonStyle.Normal;
        this.btnSelectMcs.TabIndex = 0;
        this.btnSelectMcs.Text = "||設備選択||";
        this.btnSelectMcs.UseVisualStyleBackColor = true;
        this.linerPanel2.SetVerticalDock(this.btnSelectMcs, Ralvero.Common.UI.LinerPanelVerticalDock.Fill);
        this.btnSelectMcs.Click += new System.EventHandler(this.btnSelectMcs_Click);
        // 
        // lblMc
        // 
        this.lblMc.AutoSize = true;
        this.lblMc.Dock = System.Windows.Forms.DockStyle.Top;
        this.lblMc.Font = new System.Drawing.Font("MS UI Gothic", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
        this.lblMc.Location = new System.Drawing.Point(5, 31);
        this.lblMc.Name = "lblMc";
        this.lblMc.Padding = new System.Windows.Forms.Padding(10, 0, 0, 0);
        this.lblMc.Size = new System.Drawing.Size(38, 13);
        this.lblMc.TabIndex = 1;
        this.lblMc.Text = "***";
        this.lblMc.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
        // 
        // caption2
        // 
        this.caption2.CaptionBackColor = System.Drawing.Color.Empty;
        this.caption2.Dock = System.Windows.Forms.DockStyle.Top;
        this.caption2.Location = new System.Drawing.Point(5, 5);
        this.caption2.Name = "caption2";
        this.caption2.Size = new System.Drawing.Size(228, 26);
        this.caption2.Style = Ralvero.Common.UI.CaptionStyle.Normal;
        this.caption2.TabIndex = 1;
        this.caption2.TabStop = false;
        this.caption2.Text = "||設備||";
        // 
        // pnlInfo
        // 
        this.pnlInfo.AutoScrollControlIntoView = true;
        this.pnlInfo.BackColor = System.Drawing.Color.Transparent;
        this.pnlInfo.BorderColor = System.Drawing.Color.Black;
        this.pnlInfo.BorderStyle = System.Drawing.Drawing2D.DashStyle.Solid;
        this.pnlInfo.BorderWidth = 0;
        this.pnlInfo.Controls.Add(this.split);
        this.pnlInfo.Curvature = 0;
        this.pnlInfo.Cutting = 0;
        this.pnlInfo.Dock = System.Windows.Forms.DockStyle.Fill;
        this.pnlInfo.FillColor = System.Drawing.Color.Transparent;
        this.pnlInfo.FillColor2 = System.Drawing.Color.Transparent;
        this.pnlInfo.FillColor2Position = 0.5F;
        this.pnlInfo.FillColor3 = System.Drawing.Color.Empty;
        this.pnlInfo.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal;
        this.pnlInfo.Location = new System.Drawing.Point(0, 0);
        this.pnlInfo.MouseDownBackColor = System.Drawing.Color.Empty;
        this.pnlInfo.MouseOverBackColor = System.Drawing.Color.Empty;
        this.pnlInfo.MouseWheelEnabled = true;
        this.pnlInfo.Name = "pnlInfo";
        this.pnlInfo.SeparatorColor = System.Drawing.SystemColors.ControlDark;
        this.pnlInfo.SeparatorWidth = 1;
        this.pnlInfo.ShowHSeparator = false;
        this.pnlInfo.ShowVSeparator = false;
        this.pnlInfo.Size = new System.Drawing.Size(1004, 761);
        this.pnlInfo.TabIndex = 2;
        this.pnlInfo.UseCurvatureLeftBottom = true;
        this.pnlInfo.UseCurvatureLeftTop = true;
        this.pnlInfo.UseCurvatureRightBottom = true;
        this.pnlInfo.UseCurvatureRightTop = true;
        this.pnlInfo.UseCuttingLeftBottom = true;
        this.pnlInfo.UseCuttingLeftTop = true;
        this.pnlInfo.UseCuttingRightBottom = true;
        this.pnlInfo.UseCuttingRightTop = true;
        // 
        // split
        // 
        this.split.BackColor = System.Drawing.SystemColors.Control;
        this.split.CanExpand = false;
        this.split.Dock = System.Windows.Forms.DockStyle.Fill;
        this.split.Location = new System.Drawing.Point(0, 0);
        this.split.MouseOverSplitterColor = System.Drawing.Color.Empty;
        this.split.Name = "split";
        this.split.Panel1.BackColor = System.Drawing.SystemColors.Control;
        this.split.Panel1.Controls.Add(this.tab);
        this.split.Panel1.Controls.Add(this.linerPanel13);
        this.split.Panel1.Controls.Add(this.capPgNo);
        this.split.Panel1MinSize = 0;
        this.split.Panel2.BackColor = System.Drawing.SystemColors.Control;
        this.split.Panel2.Controls.Add(this.panel13);
        this.split.Panel2MinSize = 0;
        this.split.Size = new System.Drawing.Size(1004, 761);
        this.split.SplitterDistance = 393;
        this.split.SplitterWidth = 6;
        this.split.TabIndex = 1;
        this.split.TabStop = false;
        // 
        // tab
        // 
        this.tab.AddBtnEnabled = false;
        this.tab.Dock = System.Windows.Forms.DockStyle.Fill;
        this.tab.Font = new System.Drawing.Font("MS UI Gothic", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
        this.tab.Location = new System.Drawing.Point(0, 29);
        this.tab.Name = "tab";
        this.tab.Size = new System.Drawing.Size(393, 672);
        this.tab.TabIndex = 10;
        this.tab.ConditionsCtrlCreated += new System.EventHandler<Ralvero.VALVARIO.KMV.Controls.LoadEqualizeConditionsCtrlEventArgs>(this.tab_ConditionsCtrlCreated);
        this.tab.ConditionsCtrlDisposed += new System.EventHandler<Ralvero.VALVARIO.KMV.Controls.LoadEqualizeConditionsCtrlEventArgs>(this.tab_ConditionsCtrlDisposed);
        // 
        // linerPanel13
        // 
        this.linerPanel13.BackColor = System.Drawing.SystemColors.ControlLightLight;
        this.linerPanel13.Controls.Add(this.btnCalcPg);
        this.linerPanel13.Dock = System.Windows.Forms.DockStyle.Bottom;
        this.linerPanel13.Header.FontSize = 0F;
        this.linerPanel13.Header.ForeColor = System.Drawing.SystemColors.ControlText;
        this.linerPanel13.Header.Padding = new System.Windows.Forms.Padding(0, 0, 4, 0);
        this.linerPanel13.Header.Text = "";
        this.linerPanel13.Header.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
        this.linerPanel13.Header.Visible = false;
        this.linerPanel13.Header.Width = 150;
        this.linerPanel13.Location = new System.Drawing.Point(0, 701);
        this.linerPanel13.Name = "linerPanel13";
        this.linerPanel13.Size = new System.Drawing.Size(393, 60);
        this.linerPanel13.TabIndex = 4;
        this.linerPanel13.UnderlineColor = System.Drawing.SystemColors.ControlDark;
        this.linerPanel13.UnderlineVisible = false;
        // 
        // btnCalcPg
        // 
        this.btnCalcPg.BackColor = System.Drawing.Color.Transparent;
        this.btnCalcPg.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("btnCalcPg.BackgroundImage")));
        this.btnCalcPg.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch;
        this.btnCalcPg.Font = new System.Drawing.Font("Meiryo UI", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
        this.linerPanel13.SetHorizontalDock(this.btnCalcPg, Ralvero.Common.UI.LinerPanelHorizontalDock.Center);
        this.btnCalcPg.Image = global::Ralvero.VALVARIO.KMV.Properties.Resources.Calc24;
        this.btnCalcPg.Location = new System.Drawing.Point(106, 5);
        this.btnCalcPg.Name = "btnCalcPg";
        this.btnCalcPg.Size = new System.Drawing.Size(180, 50);
        this.btnCalcPg.TabIndex = 2;
        this.btnCalcPg.Text = "||演算||";
        this.linerPanel13.SetVerticalDock(this.btnCalcPg, Ralvero.Common.UI.LinerPanelVerticalDock.Center);
        this.btnCalcPg.Click += new System.EventHandler(this.btnCalcPg_Click);
        // 
        // capPgNo
        // 
        this.capPgNo.BackColor = System.Drawing.SystemColors.ControlDark;
        this.capPgNo.Dock = System.Windows.Forms.DockStyle.Top;
        this.capPgNo.Font = new System.Drawing.Font("MS UI Gothic", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
        this.capPgNo.Location = new System.Drawing.Point(0, 0);
        this.capPgNo.Name = "capPgNo";
        this.capPgNo.Size = new System.Drawing.Size(393, 29);
        this.capPgNo.TabIndex = 9;
        this.capPgNo.Text = "||演算条件||";
        this.capPgNo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
        // 
        // panel13
        // 
        this.panel13.Controls.Add(this.ctrlResult);
        this.panel13.Controls.Add(this.linerPanel14);
        this.panel13.Dock = System.Windows.Forms.DockStyle.Fill;
        this.panel13.Location = new System.Drawing.Point(0, 0);
        this.panel13.Name = "panel13";
        this.panel13.Size = new System.Drawing.Size(605, 761);
        this.panel13.TabIndex = 2;
        // 
        // ctrlResult
        // 
        this.ctrlResult.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink;
        this.ctrlResult.Config = null;
        this.ctrlResult.CurrentPathResult = null;
        this.ctrlResult.Dock = System.Windows.Forms.DockStyle.Fill;
        this.ctrlResult.Font = new System.Drawing.Font("MS UI Gothic", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
        this.ctrlResult.Location = new System.Drawing.Point(0, 0);
        this.ctrlResult.Name = "ctrlResult";
        this.ctrlResult.Size = new System.Drawing.Size(605, 701);
        this.ctrlResult.TabIndex = 0;
        // 
        // linerPanel14
        // 
        this.linerPanel14.BackColor = System.Drawing.SystemColors.ControlLightLight;
        this.linerPanel14.Controls.Add(this.panel2);
        this.linerPanel14.Dock = System.Windows.Forms.DockStyle.Bottom;
        this.linerPanel14.Header.FontSize = 0F;
        this.linerPanel14.Header.ForeColor = System.Drawing.SystemColors.ControlText;
        this.linerPanel14.Header.Padding = new System.Windows.Forms.Padding(0, 0, 4, 0);
        this.linerPanel14.Header.Text = "";
        this.linerPanel14.Header.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
        this.linerPanel14.Header.Visible = false;
        this.linerPanel14.Header.Width = 150;
        this.linerPanel14.Location = new System.Drawing.Point(0, 701);
        this.linerPanel14.Name = "linerPanel14";
        this.linerPanel14.Size = new System.Drawing.Size(605, 60);
        this.linerPanel14.TabIndex = 5;
        this.linerPanel14.UnderlineColor = System.Drawing.SystemColors.ControlDark;
        this.linerPanel14.UnderlineVisible = false;
        // 
        // panel2
        // 
        this.panel2.Controls.Add(this.btnPrgOut);
        this.panel2.Controls.Add(this.panel16);
        this.panel2.Controls.Add(this.label2);
        this.panel2.Header.FontSize = 0F;
        this.panel2.Header.ForeColor = System.Drawing.SystemColors.ControlText;
        this.panel2.Header.Padding = new System.Windows.Forms.Padding(0, 0, 4, 0);
        this.panel2.Header.Text = "";
        this.panel2.Header.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
        this.panel2.Header.Visible = false;
        this.panel2.Header.Width = 150;
        this.linerPanel14.SetHorizontalDock(this.panel2, Ralvero.Common.UI.LinerPanelHorizontalDock.Center);
        this.panel2.Location = new System.Drawing.Point(72, 5);
        this.panel2.Name = "panel2";
        this.panel2.Size = new System.Drawing.Size(460, 50);
        this.panel2.TabIndex = 3;
        this.panel2.UnderlineColor = System.Drawing.SystemColors.ControlDark;
        this.panel2.UnderlineVisible = false;
        this.linerPanel14.SetVerticalDock(this.panel2, Ralvero.Common.UI.LinerPanelVerticalDock.Center);
        // 
        // btnPrgOut
        // 
        this.btnPrgOut.BackColor = System.Drawing.Color.Transparent;
        this.btnPrgOut.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("btnPrgOut.BackgroundImage")));
        this.btnPrgOut.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch;
        this.btnPrgOut.Font = new System.Drawing.Font("Meiryo UI", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
        this.panel2.SetHorizontalDock(this.btnPrgOut, Ralvero.Common.UI.LinerPanelHorizontalDock.Fill);
        this.btnPrgOut.Image = global::Ralvero.VALVARIO.KMV.Properties.Resources.Download24;
        this.btnPrgOut.Location = new System.Drawing.Point(208, 0);
        this.btnPrgOut.Name = "btnPrgOut";
        this.btnPrgOut.Size = new System.Drawing.Size(252, 50);
        this.btnPrgOut.TabIndex = 2;
        this.btnPrgOut.Text = "||ＮＣプログラム出力||";
        this.panel2.SetVerticalDock(this.btnPrgOut, Ralvero.Common.UI.LinerPanelVerticalDock.Fill);
        this.btnPrgOut.Click += new System.EventHandler(this.btnPrgOut_Click);
        // 
        // panel16
        // 
        this.panel2.SetHorizontalDock(this.panel16, Ralvero.Common.UI.LinerPanelHorizontalDock.Left);
        this.panel16.Location = new System.Drawing.Point(200, 0);
        this.panel16.Name = "panel16";
        this.panel16.Size = new System.Drawing.Size(8, 50);
        this.panel16.TabIndex = 39;
        this.panel2.SetVerticalDock(this.panel16, Ralvero.Common.UI.LinerPanelVerticalDock.Fill);
        // 
        // label2
        // 
        this.label2.Font = new System.Drawing.Font("Microsoft Sans Serif", 11.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
        this.panel2.SetHorizontalDock(this.label2, Ralvero.Common.UI.LinerPanelHorizontalDock.Left);
        this.label2.Location = new System.Drawing.Point(0, 0);
        this.label2.Name = "label2";
        this.label2.Size = new System.Drawing.Size(200, 50);
        this.label2.TabIndex = 2;
        this.label2.Text = "||出力条件：測定全期間||";
        this.label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
        this.panel2.SetVerticalDock(this.label2, Ralvero.Common.UI.LinerPanelVerticalDock.Fill);
        // 
        // editor
        // 
        this.editor.ConfigToCtl += new System.EventHandler(this.editor_ConfigToCtl);
        this.editor.CtlToConfig += new System.EventHandler(this.editor_CtlToConfig);
        this.editor.Validate += new System.EventHandler(this.editor_Validate);
        // 
        // linerPanel5
        // 
        this.linerPanel5.Controls.Add(this.btnRefleshGraph);
        this.linerPanel5.Dock = System.Windows.Forms.DockStyle.Fill;
        this.linerPanel5.Header.FontSize = 0F;
        this.linerPanel5.Header.ForeColor = System.Drawing.SystemColors.ControlText;
        this.linerPanel5.Header.Padding = new System.Windows.Forms.Padding(0, 0, 4, 0);
        this.linerPanel5.Header.Text = "";
        this.linerPanel5.Header.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
        this.linerPanel5.Header.Visible = false;
        this.linerPanel5.Header.Width = 150;
        this.linerPanel5.Location = new System.Drawing.Point(0, 0);
        this.linerPanel5.Name = "linerPanel5";
        this.linerPanel5.Size = new System.Drawing.Size(250, 60);
        this.linerPanel5.TabIndex = 3;
        this.linerPanel5.UnderlineColor = System.Drawing.SystemColors.ControlDark;
        this.linerPanel5.UnderlineVisible = false;
        // 
        // processEndsCtrl
        // 
        this.processEndsCtrl.Dock = System.Windows.Forms.DockStyle.Fill;
        this.processEndsCtrl.Location = new System.Drawing.Point(6, 301);
        this.processEndsCtrl.Name = "processEndsCtrl";
        this.processEndsCtrl.Size = new System.Drawing.Size(238, 364);
        this.processEndsCtrl.TabIndex = 17;
        this.processEndsCtrl.Text = "||工程日時一覧||";
        this.processEndsCtrl.GetButtonClick += new System.EventHandler(this.processEndsCtrl_GetButtonClick);
        // 
        // MultiLoadEqualizeForm
        // 
        this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None;
        this.ClientSize = new System.Drawing.Size(1264, 761);
        this.DoubleBuffered = true;
        this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
        this.Name = "MultiLoadEqualizeForm";
        this.ShowIcon = false;
        this.Text = "||複数結果一定化||";
        this.ToolPanelVisible = false;
        this.FormClosed += new System.Windows.Forms.FormClosedEventHandler(this.CutResultMultiLoadEqualizeForm_FormClosed);
        this.Load += new System.EventHandler(this.CutResultMultiLoadEqualizeForm_Load);
        this.pnlConfig.ResumeLayout(false);
        this.pnlConfig.PerformLayout();
        this.pnlMain.ResumeLayout(false);
        this.pnlConfigTool.ResumeLayout(false);
        this.panel5.ResumeLayout(false);
        this.panel5.PerformLayout();
        this.linerPanel3.ResumeLayout(false);
        this.linerPanel1.ResumeLayout(false);
        this.linerPanel7.ResumeLayout(false);
        this.linerPanel8.ResumeLayout(false);
        this.linerPanel8.PerformLayout();
        ((System.ComponentModel.ISupportInitialize)(this.picDate)).EndInit();
        this.linerPanel6.ResumeLayout(false);
        this.linerPanel2.ResumeLayout(false);
        this.pnlInfo.ResumeLayout(false);
        this.split.Panel1.ResumeLayout(false);
        this.split.Panel2.ResumeLayout(false);
        ((System.ComponentModel.ISupportInitialize)(this.split)).EndInit();
        this.split.ResumeLayout(false);
        this.linerPanel13.ResumeLayout(false);
        this.panel13.ResumeLayout(false);
        this.linerPanel14.ResumeLayout(false);
        this.panel2.ResumeLayout(false);
        this.linerPanel5.ResumeLayout(false);
        this.ResumeLayout(false);
    }
}
