namespace Ralvero.VALVARIO.KMV.Forms
{
    partial class LoadEqualizeForm
    {
        /// <summary>
        /// Required designer variable.
        /// </summary>
        private System.ComponentModel.IContainer components = null;

        /// <summary>
        /// Clean up any resources being used.
        /// </summary>
        /// <param name="disposing">true if managed resources should be disposed; otherwise, false.</param>
        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        #region Windows Form Designer generated code

        /// <summary>
        /// Required method for Designer support - do not modify
        /// the contents of this method with the code editor.
        /// </summary>
        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(LoadEqualizeForm));
            this.panel1 = new System.Windows.Forms.Panel();
            this.pnlInfo = new Ralvero.Common.UI.PanelEx();
            this.split = new Ralvero.VALVARIO.KMLib.Controls.KmSplitContainer();
            this.tab = new Ralvero.VALVARIO.KMV.Controls.LoadEqualizeTab();
            this.linerPanel13 = new Ralvero.Common.UI.LinerPanel();
            this.btnCalcPg = new Ralvero.VALVARIO.KMLib.Controls.PrimaryButton();
            this.capPgNo = new System.Windows.Forms.Label();
            this.pnlResult = new System.Windows.Forms.Panel();
            this.ctrlResult = new Ralvero.VALVARIO.KMV.Controls.LoadEqualizeResultCtrl();
            this.linerPanel14 = new Ralvero.Common.UI.LinerPanel();
            this.linerPanel1 = new Ralvero.Common.UI.LinerPanel();
            this.btnPrgOut = new Ralvero.VALVARIO.KMLib.Controls.PrimaryButton();
            this.panel16 = new System.Windows.Forms.Panel();
            this.label2 = new System.Windows.Forms.Label();
            this.panel2 = new System.Windows.Forms.Panel();
            this.btnSearch = new Ralvero.VALVARIO.KMLib.Controls.KmButton();
            this.outputShortcutFileCtrl1 = new Ralvero.VALVARIO.KMLib.Controls.OutputShortcutFileCtrl();
            this.editor = new Ralvero.Common.UI.Editor(this.components);
            this.pnlTool.SuspendLayout();
            this.pnlMain.SuspendLayout();
            this.panel1.SuspendLayout();
            this.pnlInfo.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.split)).BeginInit();
            this.split.Panel1.SuspendLayout();
            this.split.Panel2.SuspendLayout();
            this.split.SuspendLayout();
            this.linerPanel13.SuspendLayout();
            this.pnlResult.SuspendLayout();
            this.linerPanel14.SuspendLayout();
            this.linerPanel1.SuspendLayout();
            this.panel2.SuspendLayout();
            this.SuspendLayout();
            // 
            // pnlConfig
            // 
            this.pnlConfig.BackColor = System.Drawing.Color.Transparent;
            // 
            // pnlTool
            // 
            this.pnlTool.Controls.Add(this.panel2);
            this.pnlTool.Size = new System.Drawing.Size(1264, 34);
            // 
            // pnlMain
            // 
            this.pnlMain.Controls.Add(this.panel1);
            this.pnlMain.Location = new System.Drawing.Point(0, 38);
            this.pnlMain.Size = new System.Drawing.Size(1264, 643);
            // 
            // pnlBottom
            // 
            this.pnlBottom.Location = new System.Drawing.Point(0, 681);
            this.pnlBottom.Size = new System.Drawing.Size(1264, 0);
            // 
            // panel1
            // 
            this.panel1.Controls.Add(this.pnlInfo);
            this.panel1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.panel1.Location = new System.Drawing.Point(0, 0);
            this.panel1.Name = "panel1";
            this.panel1.Size = new System.Drawing.Size(1264, 643);
            this.panel1.TabIndex = 0;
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
            this.pnlInfo.Size = new System.Drawing.Size(1264, 643);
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
            // 
            // split.Panel1
            // 
            this.split.Panel1.BackColor = System.Drawing.SystemColors.Control;
            this.split.Panel1.Controls.Add(this.tab);
            this.split.Panel1.Controls.Add(this.linerPanel13);
            this.split.Panel1.Controls.Add(this.capPgNo);
            this.split.Panel1MinSize = 0;
            // 
            // split.Panel2
            // 
            this.split.Panel2.BackColor = System.Drawing.SystemColors.Control;
            this.split.Panel2.Controls.Add(this.pnlResult);
            this.split.Panel2MinSize = 0;
            this.split.Size = new System.Drawing.Size(1264, 643);
            this.split.SplitterDistance = 596;
            this.split.SplitterWidth = 8;
            this.split.TabIndex = 1;
            this.split.TabStop = false;
            // 
            // tab
            // 
            this.tab.AddBtnEnabled = false;
            this.tab.Dock = System.Windows.Forms.DockStyle.Fill;
            this.tab.Font = new System.Drawing.Font("MS UI Gothic", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.tab.Location = new System.Drawing.Point(0, 29);
            this.tab.Margin = new System.Windows.Forms.Padding(4);
            this.tab.Name = "tab";
            this.tab.Size = new System.Drawing.Size(596, 554);
            this.tab.TabIndex = 11;
            // 
            // linerPanel13
            // 
            this.linerPanel13.BackColor = System.Drawing.SystemColors.ControlLightLight;
            this.linerPanel13.Controls.Add(this.btnCalcPg);
            this.linerPanel13.Dock = System.Windows.Forms.DockStyle.Bottom;
            this.linerPanel13.Location = new System.Drawing.Point(0, 583);
            this.linerPanel13.Name = "linerPanel13";
            this.linerPanel13.Size = new System.Drawing.Size(596, 60);
            this.linerPanel13.TabIndex = 5;
            this.linerPanel13.UnderlineColor = System.Drawing.SystemColors.ControlDark;
            this.linerPanel13.UnderlineVisible = false;
            // 
            // btnCalcPg
            // 
            this.btnCalcPg.BackColor = System.Drawing.Color.Transparent;
            this.btnCalcPg.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("btnCalcPg.BackgroundImage")));
            this.btnCalcPg.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch;
            this.btnCalcPg.Font = new System.Drawing.Font("Meiryo UI", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.linerPanel13.SetHorizontalDock(this.btnCalcPg, Ralvero.Common.UI.LinerPanelHorizontalDock.Centering);
            this.btnCalcPg.Image = global::Ralvero.VALVARIO.KMV.Properties.Resources.Calc24;
            this.btnCalcPg.Location = new System.Drawing.Point(208, 5);
            this.btnCalcPg.Name = "btnCalcPg";
            this.btnCalcPg.Size = new System.Drawing.Size(180, 50);
            this.btnCalcPg.TabIndex = 2;
            this.btnCalcPg.Text = "||演算||";
            this.linerPanel13.SetVerticalDock(this.btnCalcPg, Ralvero.Common.UI.LinerPanelVerticalDock.Middle);
            this.btnCalcPg.Click += new System.EventHandler(this.btnCalcPg_Click);
            // 
            // capPgNo
            // 
            this.capPgNo.BackColor = System.Drawing.SystemColors.ControlDark;
            this.capPgNo.Dock = System.Windows.Forms.DockStyle.Top;
            this.capPgNo.Font = new System.Drawing.Font("MS UI Gothic", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.capPgNo.Location = new System.Drawing.Point(0, 0);
            this.capPgNo.Name = "capPgNo";
            this.capPgNo.Size = new System.Drawing.Size(596, 29);
            this.capPgNo.TabIndex = 10;
            this.capPgNo.Text = "||演算条件||";
            this.capPgNo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // pnlResult
            // 
            this.pnlResult.Controls.Add(this.ctrlResult);
            this.pnlResult.Controls.Add(this.linerPanel14);
            this.pnlResult.Dock = System.Windows.Forms.DockStyle.Fill;
            this.pnlResult.Location = new System.Drawing.Point(0, 0);
            this.pnlResult.Name = "pnlResult";
            this.pnlResult.Size = new System.Drawing.Size(660, 643);
            this.pnlResult.TabIndex = 2;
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
            this.ctrlResult.Size = new System.Drawing.Size(660, 583);
            this.ctrlResult.TabIndex = 0;
            // 
            // linerPanel14
            // 
            this.linerPanel14.BackColor = System.Drawing.SystemColors.ControlLightLight;
            this.linerPanel14.Controls.Add(this.linerPanel1);
            this.linerPanel14.Dock = System.Windows.Forms.DockStyle.Bottom;
            this.linerPanel14.Location = new System.Drawing.Point(0, 583);
            this.linerPanel14.Name = "linerPanel14";
            this.linerPanel14.Size = new System.Drawing.Size(660, 60);
            this.linerPanel14.TabIndex = 6;
            this.linerPanel14.UnderlineColor = System.Drawing.SystemColors.ControlDark;
            this.linerPanel14.UnderlineVisible = false;
            // 
            // linerPanel1
            // 
            this.linerPanel1.Controls.Add(this.btnPrgOut);
            this.linerPanel1.Controls.Add(this.panel16);
            this.linerPanel1.Controls.Add(this.label2);
            this.linerPanel14.SetHorizontalDock(this.linerPanel1, Ralvero.Common.UI.LinerPanelHorizontalDock.Centering);
            this.linerPanel1.Location = new System.Drawing.Point(100, 5);
            this.linerPanel1.Name = "linerPanel1";
            this.linerPanel1.Size = new System.Drawing.Size(460, 50);
            this.linerPanel1.TabIndex = 3;
            this.linerPanel1.UnderlineColor = System.Drawing.SystemColors.ControlDark;
            this.linerPanel1.UnderlineVisible = false;
            this.linerPanel14.SetVerticalDock(this.linerPanel1, Ralvero.Common.UI.LinerPanelVerticalDock.Middle);
            // 
            // btnPrgOut
            // 
            this.btnPrgOut.BackColor = System.Drawing.Color.Transparent;
            this.btnPrgOut.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("btnPrgOut.BackgroundImage")));
            this.btnPrgOut.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch;
            this.btnPrgOut.Font = new System.Drawing.Font("Meiryo UI", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.linerPanel1.SetHorizontalDock(this.btnPrgOut, Ralvero.Common.UI.LinerPanelHorizontalDock.Left);
            this.btnPrgOut.Image = global::Ralvero.VALVARIO.KMV.Properties.Resources.Download24;
            this.btnPrgOut.Location = new System.Drawing.Point(208, 0);
            this.btnPrgOut.Name = "btnPrgOut";
            this.btnPrgOut.Size = new System.Drawing.Size(252, 50);
            this.btnPrgOut.TabIndex = 2;
            this.btnPrgOut.Text = "||ＮＣプログラム出力||";
            this.linerPanel1.SetVerticalDock(this.btnPrgOut, Ralvero.Common.UI.LinerPanelVerticalDock.Top);
            this.btnPrgOut.Click += new System.EventHandler(this.btnPrgOut_Click);
            // 
            // panel16
            // 
            this.linerPanel1.SetHorizontalDock(this.panel16, Ralvero.Common.UI.LinerPanelHorizontalDock.Fill);
            this.panel16.Location = new System.Drawing.Point(200, 0);
            this.panel16.Name = "panel16";
            this.panel16.Size = new System.Drawing.Size(8, 50);
            this.panel16.TabIndex = 39;
            this.linerPanel1.SetVerticalDock(this.panel16, Ralvero.Common.UI.LinerPanelVerticalDock.Top);
            // 
            // label2
            // 
            this.label2.Font = new System.Drawing.Font("Microsoft Sans Serif", 11.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.linerPanel1.SetHorizontalDock(this.label2, Ralvero.Common.UI.LinerPanelHorizontalDock.Fill);
            this.label2.Location = new System.Drawing.Point(0, 0);
            this.label2.Name = "label2";
            this.label2.Size = new System.Drawing.Size(200, 50);
            this.label2.TabIndex = 2;
            this.label2.Text = "||出力条件：測定全期間||";
            this.label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
            this.linerPanel1.SetVerticalDock(this.label2, Ralvero.Common.UI.LinerPanelVerticalDock.Top);
            // 
            // panel2
            // 
            this.panel2.Controls.Add(this.outputShortcutFileCtrl1);
            this.panel2.Controls.Add(this.btnSearch);
            this.panel2.Dock = System.Windows.Forms.DockStyle.Fill;
            this.panel2.Location = new System.Drawing.Point(2, 2);
            this.panel2.Name = "panel2";
            this.panel2.Size = new System.Drawing.Size(1260, 30);
            this.panel2.TabIndex = 12;
            // 
            // btnSearch
            // 
            this.btnSearch.AutoSize = true;
            this.btnSearch.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink;
            this.btnSearch.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("btnSearch.BackgroundImage")));
            this.btnSearch.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch;
            this.btnSearch.BackgroundSize = 0;
            this.btnSearch.DisabledImage = null;
            this.btnSearch.Dock = System.Windows.Forms.DockStyle.Left;
            this.btnSearch.EnabledImage = null;
            this.btnSearch.FillColor = System.Drawing.Color.Transparent;
            this.btnSearch.FillColor2 = System.Drawing.Color.Transparent;
            this.btnSearch.Image = global::Ralvero.VALVARIO.KMV.Properties.Resources.Select20;
            this.btnSearch.ImageAlign = System.Drawing.ContentAlignment.MiddleRight;
            this.btnSearch.Location = new System.Drawing.Point(0, 0);
            this.btnSearch.Name = "btnSearch";
            this.btnSearch.Padding = new System.Windows.Forms.Padding(10, 0, 10, 0);
            this.btnSearch.Size = new System.Drawing.Size(186, 30);
            this.btnSearch.Style = Ralvero.Common.UI.ButtonStyle.Blue;
            this.btnSearch.TabIndex = 2;
            this.btnSearch.Text = "||一定化対象選択||";
            this.btnSearch.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText;
            this.btnSearch.UseVisualStyleBackColor = true;
            this.btnSearch.Click += new System.EventHandler(this.btnSearch_Click);
            // 
            // outputShortcutFileCtrl1
            // 
            this.outputShortcutFileCtrl1.Dock = System.Windows.Forms.DockStyle.Left;
            this.outputShortcutFileCtrl1.FlatButtonEnabled = false;
            this.outputShortcutFileCtrl1.Location = new System.Drawing.Point(186, 0);
            this.outputShortcutFileCtrl1.Name = "outputShortcutFileCtrl1";
            this.outputShortcutFileCtrl1.Size = new System.Drawing.Size(40, 30);
            this.outputShortcutFileCtrl1.TabIndex = 1;
            this.outputShortcutFileCtrl1.OutputShortcut += new System.EventHandler(this.outputShortcutFileCtrl1_OutputShortcut);
            // 
            // editor
            // 
            this.editor.Validate += new System.EventHandler(this.editor_Validate);
            this.editor.AfterUpdate += new System.EventHandler(this.editor_AfterUpdate);
            // 
            // LoadEqualizeForm
            // 
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None;
            this.AutoScroll = true;
            this.ClientSize = new System.Drawing.Size(1264, 681);
            this.ConfigPanelVisible = false;
            this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
            this.Name = "LoadEqualizeForm";
            this.Text = "||切削抵抗一定化||";
            this.Load += new System.EventHandler(this.LoadEqualizeForm_Load);
            this.pnlTool.ResumeLayout(false);
            this.pnlMain.ResumeLayout(false);
            this.panel1.ResumeLayout(false);
            this.pnlInfo.ResumeLayout(false);
            this.split.Panel1.ResumeLayout(false);
            this.split.Panel2.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.split)).EndInit();
            this.split.ResumeLayout(false);
            this.linerPanel13.ResumeLayout(false);
            this.pnlResult.ResumeLayout(false);
            this.linerPanel14.ResumeLayout(false);
            this.linerPanel1.ResumeLayout(false);
            this.panel2.ResumeLayout(false);
            this.panel2.PerformLayout();
            this.ResumeLayout(false);

        }

        #endregion

        private System.Windows.Forms.Panel panel1;
        private Ralvero.Common.UI.PanelEx pnlInfo;
        private Ralvero.VALVARIO.KMLib.Controls.KmSplitContainer split;
        private Common.UI.Editor editor;
        private System.Windows.Forms.Panel pnlResult;
        private Controls.LoadEqualizeResultCtrl ctrlResult;
        private System.Windows.Forms.Label capPgNo;
        private Common.UI.LinerPanel linerPanel13;
        private Ralvero.VALVARIO.KMLib.Controls.PrimaryButton btnCalcPg;
        private Common.UI.LinerPanel linerPanel14;
        private Common.UI.LinerPanel linerPanel1;
        private Ralvero.VALVARIO.KMLib.Controls.PrimaryButton btnPrgOut;
        private System.Windows.Forms.Panel panel16;
        private System.Windows.Forms.Label label2;
        private Controls.LoadEqualizeTab tab;
        private System.Windows.Forms.Panel panel2;
        private Ralvero.VALVARIO.KMLib.Controls.OutputShortcutFileCtrl outputShortcutFileCtrl1;
        private Ralvero.VALVARIO.KMLib.Controls.KmButton btnSearch;
    }
}
