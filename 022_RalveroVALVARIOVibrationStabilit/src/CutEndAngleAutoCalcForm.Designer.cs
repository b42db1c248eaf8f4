namespace Ralvero.VALVARIO.VibrationStabilityLimitLine.Forms
{
    partial class CutEndAngleAutoCalcForm
    {
        /// <summary>
        /// 必要なデザイナー変数です。
        /// </summary>
        private System.ComponentModel.IContainer components = null;

        /// <summary>
        /// 使用中のリソースをすべてクリーンアップします。
        /// </summary>
        /// <param name="disposing">マネージド リソースを破棄する場合は true を指定し、その他の場合は false を指定します。</param>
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
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(CutEndAngleAutoCalcForm));
            this.panel1 = new System.Windows.Forms.Panel();
            this.btnConfilm = new Ralvero.VALVARIO.KMLib.Controls.KmButton();
            this.panel2 = new System.Windows.Forms.Panel();
            this.btnCancel = new Ralvero.VALVARIO.KMLib.Controls.KmButton();
            this.label1 = new System.Windows.Forms.Label();
            this.lblToolWarning = new System.Windows.Forms.Label();
            this.linerPanel1 = new Ralvero.Common.UI.LinerPanel();
            this.numRadialCut = new Ralvero.Common.UI.NumericBox();
            this.panel3 = new System.Windows.Forms.Panel();
            this.label2 = new System.Windows.Forms.Label();
            this.linerPanel2 = new Ralvero.Common.UI.LinerPanel();
            this.numToolDia = new Ralvero.Common.UI.NumericBox();
            this.panel4 = new System.Windows.Forms.Panel();
            this.label3 = new System.Windows.Forms.Label();
            this.linerPanel3 = new Ralvero.Common.UI.LinerPanel();
            this.lblCutEndAngle = new System.Windows.Forms.Label();
            this.panel5 = new System.Windows.Forms.Panel();
            this.label4 = new System.Windows.Forms.Label();
            this.editor = new Ralvero.Common.UI.Editor(this.components);
            this.pnlMenu.SuspendLayout();
            this.pnlMain.SuspendLayout();
            this.panel1.SuspendLayout();
            this.linerPanel1.SuspendLayout();
            this.linerPanel2.SuspendLayout();
            this.linerPanel3.SuspendLayout();
            this.SuspendLayout();
            // 
            // pnlMenu
            // 
            this.pnlMenu.Controls.Add(this.panel1);
            this.pnlMenu.Location = new System.Drawing.Point(0, 226);
            this.pnlMenu.Size = new System.Drawing.Size(517, 40);
            // 
            // pnlMain
            // 
            this.pnlMain.AutoSize = true;
            this.pnlMain.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink;
            this.pnlMain.Controls.Add(this.linerPanel3);
            this.pnlMain.Controls.Add(this.linerPanel2);
            this.pnlMain.Controls.Add(this.linerPanel1);
            this.pnlMain.Controls.Add(this.lblToolWarning);
            this.pnlMain.Controls.Add(this.label1);
            this.pnlMain.Dock = System.Windows.Forms.DockStyle.Top;
            this.pnlMain.MinimumSize = new System.Drawing.Size(517, 0);
            this.pnlMain.Size = new System.Drawing.Size(517, 205);
            // 
            // panel1
            // 
            this.panel1.Controls.Add(this.btnConfilm);
            this.panel1.Controls.Add(this.panel2);
            this.panel1.Controls.Add(this.btnCancel);
            this.panel1.Dock = System.Windows.Forms.DockStyle.Right;
            this.panel1.Location = new System.Drawing.Point(171, 2);
            this.panel1.Name = "panel1";
            this.panel1.Size = new System.Drawing.Size(344, 36);
            this.panel1.TabIndex = 0;
            // 
            // btnConfilm
            // 
            this.btnConfilm.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("btnConfilm.BackgroundImage")));
            this.btnConfilm.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch;
            this.btnConfilm.BackgroundSize = 0F;
            this.btnConfilm.DisabledImage = null;
            this.btnConfilm.Dock = System.Windows.Forms.DockStyle.Right;
            this.btnConfilm.EnabledImage = null;
            this.btnConfilm.FillColor = System.Drawing.Color.Transparent;
            this.btnConfilm.FillColor2 = System.Drawing.Color.Transparent;
            this.btnConfilm.Location = new System.Drawing.Point(104, 0);
            this.btnConfilm.Name = "btnConfilm";
            this.btnConfilm.Size = new System.Drawing.Size(115, 36);
            this.btnConfilm.Style = Ralvero.Common.UI.ButtonStyle.Vertical;
            this.btnConfilm.TabIndex = 1;
            this.btnConfilm.Text = "確定";
            this.btnConfilm.UseVisualStyleBackColor = true;
            this.btnConfilm.Click += new System.EventHandler(this.btnConfirm_Click);
            // 
            // panel2
            // 
            this.panel2.Dock = System.Windows.Forms.DockStyle.Right;
            this.panel2.Location = new System.Drawing.Point(219, 0);
            this.panel2.Name = "panel2";
            this.panel2.Size = new System.Drawing.Size(10, 36);
            this.panel2.TabIndex = 2;
            // 
            // btnCancel
            // 
            this.btnCancel.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("btnCancel.BackgroundImage")));
            this.btnCancel.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch;
            this.btnCancel.BackgroundSize = 0F;
            this.btnCancel.DisabledImage = null;
            this.btnCancel.Dock = System.Windows.Forms.DockStyle.Right;
            this.btnCancel.EnabledImage = null;
            this.btnCancel.FillColor = System.Drawing.Color.Transparent;
            this.btnCancel.FillColor2 = System.Drawing.Color.Transparent;
            this.btnCancel.Location = new System.Drawing.Point(229, 0);
            this.btnCancel.Name = "btnCancel";
            this.btnCancel.Size = new System.Drawing.Size(115, 36);
            this.btnCancel.Style = Ralvero.Common.UI.ButtonStyle.Vertical;
            this.btnCancel.TabIndex = 0;
            this.btnCancel.Text = "キャンセル";
            this.btnCancel.UseVisualStyleBackColor = true;
            this.btnCancel.Click += new System.EventHandler(this.btnCancel_Click);
            // 
            // label1
            // 
            this.label1.Dock = System.Windows.Forms.DockStyle.Top;
            this.label1.Location = new System.Drawing.Point(0, 0);
            this.label1.Name = "label1";
            this.label1.Size = new System.Drawing.Size(517, 37);
            this.label1.TabIndex = 0;
            this.label1.Text = "半径方向切込aeを入力することで切削終了角度を計算します";
            this.label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // lblToolWarning
            // 
            this.lblToolWarning.Dock = System.Windows.Forms.DockStyle.Top;
            this.lblToolWarning.ForeColor = System.Drawing.Color.Gold;
            this.lblToolWarning.Location = new System.Drawing.Point(0, 37);
            this.lblToolWarning.Name = "lblToolWarning";
            this.lblToolWarning.Size = new System.Drawing.Size(517, 42);
            this.lblToolWarning.TabIndex = 1;
            this.lblToolWarning.Text = "対象の工具の工具径設定がデフォルトの状態です\r\n工具リスト編集で実際の工具径に修正してください";
            this.lblToolWarning.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // linerPanel1
            // 
            this.linerPanel1.Controls.Add(this.numRadialCut);
            this.linerPanel1.Controls.Add(this.panel3);
            this.linerPanel1.Controls.Add(this.label2);
            this.linerPanel1.Dock = System.Windows.Forms.DockStyle.Top;
            this.linerPanel1.Header.FontSize = 0F;
            this.linerPanel1.Header.ForeColor = System.Drawing.SystemColors.ControlText;
            this.linerPanel1.Header.Padding = new System.Windows.Forms.Padding(0, 0, 4, 0);
            this.linerPanel1.Header.Text = "";
            this.linerPanel1.Header.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.linerPanel1.Header.Visible = false;
            this.linerPanel1.Header.Width = 150;
            this.linerPanel1.Location = new System.Drawing.Point(0, 79);
            this.linerPanel1.Name = "linerPanel1";
            this.linerPanel1.Size = new System.Drawing.Size(517, 42);
            this.linerPanel1.TabIndex = 2;
            this.linerPanel1.UnderlineColor = System.Drawing.SystemColors.ControlDark;
            this.linerPanel1.UnderlineVisible = false;
            // 
            // numRadialCut
            // 
            this.numRadialCut.CanInputText = true;
            this.linerPanel1.SetHorizontalDock(this.numRadialCut, Ralvero.Common.UI.LinerPanelHorizontalDock.Left);
            this.numRadialCut.Increment = new decimal(new int[] {
            0,
            0,
            0,
            0});
            this.numRadialCut.Location = new System.Drawing.Point(182, 10);
            this.numRadialCut.Name = "numRadialCut";
            this.numRadialCut.Size = new System.Drawing.Size(137, 23);
            this.numRadialCut.TabIndex = 1;
            this.numRadialCut.Text = "0";
            this.numRadialCut.Value = new decimal(new int[] {
            0,
            0,
            0,
            0});
            this.linerPanel1.SetVerticalDock(this.numRadialCut, Ralvero.Common.UI.LinerPanelVerticalDock.Center);
            this.numRadialCut.ValueChanged += new System.EventHandler(this.ctrl_change);
            this.numRadialCut.TextChanged += new System.EventHandler(this.ctrl_change);
            // 
            // panel3
            // 
            this.linerPanel1.SetHorizontalDock(this.panel3, Ralvero.Common.UI.LinerPanelHorizontalDock.Left);
            this.panel3.Location = new System.Drawing.Point(172, 0);
            this.panel3.Name = "panel3";
            this.panel3.Size = new System.Drawing.Size(10, 42);
            this.panel3.TabIndex = 2;
            this.linerPanel1.SetVerticalDock(this.panel3, Ralvero.Common.UI.LinerPanelVerticalDock.Stretch);
            // 
            // label2
            // 
            this.linerPanel1.SetHorizontalDock(this.label2, Ralvero.Common.UI.LinerPanelHorizontalDock.Left);
            this.label2.Location = new System.Drawing.Point(0, 0);
            this.label2.Name = "label2";
            this.label2.Size = new System.Drawing.Size(172, 42);
            this.label2.TabIndex = 0;
            this.label2.Text = "半径方向切込ae[mm]";
            this.label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
            this.linerPanel1.SetVerticalDock(this.label2, Ralvero.Common.UI.LinerPanelVerticalDock.Stretch);
            // 
            // linerPanel2
            // 
            this.linerPanel2.Controls.Add(this.numToolDia);
            this.linerPanel2.Controls.Add(this.panel4);
            this.linerPanel2.Controls.Add(this.label3);
            this.linerPanel2.Dock = System.Windows.Forms.DockStyle.Top;
            this.linerPanel2.Header.FontSize = 0F;
            this.linerPanel2.Header.ForeColor = System.Drawing.SystemColors.ControlText;
            this.linerPanel2.Header.Padding = new System.Windows.Forms.Padding(0, 0, 4, 0);
            this.linerPanel2.Header.Text = "";
            this.linerPanel2.Header.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.linerPanel2.Header.Visible = false;
            this.linerPanel2.Header.Width = 150;
            this.linerPanel2.Location = new System.Drawing.Point(0, 121);
            this.linerPanel2.Name = "linerPanel2";
            this.linerPanel2.Size = new System.Drawing.Size(517, 42);
            this.linerPanel2.TabIndex = 3;
            this.linerPanel2.UnderlineColor = System.Drawing.SystemColors.ControlDark;
            this.linerPanel2.UnderlineVisible = false;
            // 
            // numToolDia
            // 
            this.numToolDia.CanInputText = true;
            this.linerPanel2.SetHorizontalDock(this.numToolDia, Ralvero.Common.UI.LinerPanelHorizontalDock.Left);
            this.numToolDia.Increment = new decimal(new int[] {
            0,
            0,
            0,
            0});
            this.numToolDia.Location = new System.Drawing.Point(182, 10);
            this.numToolDia.Name = "numToolDia";
            this.numToolDia.Size = new System.Drawing.Size(137, 23);
            this.numToolDia.TabIndex = 1;
            this.numToolDia.Text = "0";
            this.numToolDia.Value = new decimal(new int[] {
            0,
            0,
            0,
            0});
            this.linerPanel2.SetVerticalDock(this.numToolDia, Ralvero.Common.UI.LinerPanelVerticalDock.Center);
            this.numToolDia.ValueChanged += new System.EventHandler(this.ctrl_change);
            this.numToolDia.TextChanged += new System.EventHandler(this.ctrl_change);
            // 
            // panel4
            // 
            this.linerPanel2.SetHorizontalDock(this.panel4, Ralvero.Common.UI.LinerPanelHorizontalDock.Left);
            this.panel4.Location = new System.Drawing.Point(172, 0);
            this.panel4.Name = "panel4";
            this.panel4.Size = new System.Drawing.Size(10, 42);
            this.panel4.TabIndex = 2;
            this.linerPanel2.SetVerticalDock(this.panel4, Ralvero.Common.UI.LinerPanelVerticalDock.Stretch);
            // 
            // label3
            // 
            this.linerPanel2.SetHorizontalDock(this.label3, Ralvero.Common.UI.LinerPanelHorizontalDock.Left);
            this.label3.Location = new System.Drawing.Point(0, 0);
            this.label3.Name = "label3";
            this.label3.Size = new System.Drawing.Size(172, 42);
            this.label3.TabIndex = 0;
            this.label3.Text = "工具径[mm]";
            this.label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
            this.linerPanel2.SetVerticalDock(this.label3, Ralvero.Common.UI.LinerPanelVerticalDock.Stretch);
            // 
            // linerPanel3
            // 
            this.linerPanel3.Controls.Add(this.lblCutEndAngle);
            this.linerPanel3.Controls.Add(this.panel5);
            this.linerPanel3.Controls.Add(this.label4);
            this.linerPanel3.Dock = System.Windows.Forms.DockStyle.Top;
            this.linerPanel3.Header.FontSize = 0F;
            this.linerPanel3.Header.ForeColor = System.Drawing.SystemColors.ControlText;
            this.linerPanel3.Header.Padding = new System.Windows.Forms.Padding(0, 0, 4, 0);
            this.linerPanel3.Header.Text = "";
            this.linerPanel3.Header.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.linerPanel3.Header.Visible = false;
            this.linerPanel3.Header.Width = 150;
            this.linerPanel3.Location = new System.Drawing.Point(0, 163);
            this.linerPanel3.Name = "linerPanel3";
            this.linerPanel3.Size = new System.Drawing.Size(517, 42);
            this.linerPanel3.TabIndex = 4;
            this.linerPanel3.UnderlineColor = System.Drawing.SystemColors.ControlDark;
            this.linerPanel3.UnderlineVisible = false;
            // 
            // lblCutEndAngle
            // 
            this.lblCutEndAngle.AutoSize = true;
            this.linerPanel3.SetHorizontalDock(this.lblCutEndAngle, Ralvero.Common.UI.LinerPanelHorizontalDock.Left);
            this.lblCutEndAngle.Location = new System.Drawing.Point(182, 13);
            this.lblCutEndAngle.Name = "lblCutEndAngle";
            this.lblCutEndAngle.Size = new System.Drawing.Size(31, 16);
            this.lblCutEndAngle.TabIndex = 3;
            this.lblCutEndAngle.Text = "***";
            this.linerPanel3.SetVerticalDock(this.lblCutEndAngle, Ralvero.Common.UI.LinerPanelVerticalDock.Center);
            // 
            // panel5
            // 
            this.linerPanel3.SetHorizontalDock(this.panel5, Ralvero.Common.UI.LinerPanelHorizontalDock.Left);
            this.panel5.Location = new System.Drawing.Point(172, 0);
            this.panel5.Name = "panel5";
            this.panel5.Size = new System.Drawing.Size(10, 42);
            this.panel5.TabIndex = 2;
            this.linerPanel3.SetVerticalDock(this.panel5, Ralvero.Common.UI.LinerPanelVerticalDock.Stretch);
            // 
            // label4
            // 
            this.linerPanel3.SetHorizontalDock(this.label4, Ralvero.Common.UI.LinerPanelHorizontalDock.Left);
            this.label4.Location = new System.Drawing.Point(0, 0);
            this.label4.Name = "label4";
            this.label4.Size = new System.Drawing.Size(172, 42);
            this.label4.TabIndex = 0;
            this.label4.Text = "切削終了角度[rad]";
            this.label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
            this.linerPanel3.SetVerticalDock(this.label4, Ralvero.Common.UI.LinerPanelVerticalDock.Stretch);
            // 
            // editor
            // 
            this.editor.ConfigToCtl += new System.EventHandler(this.editor_ConfigToCtl);
            this.editor.CtlToConfig += new System.EventHandler(this.editor_CtlToConfig);
            // 
            // CutEndAngleAutoCalcForm
            // 
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None;
            this.AutoSize = true;
            this.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink;
            this.ClientSize = new System.Drawing.Size(517, 266);
            this.MinimumSize = new System.Drawing.Size(533, 0);
            this.Name = "CutEndAngleAutoCalcForm";
            this.Text = "切削終了角度計算";
            this.Load += new System.EventHandler(this.CutEndAngleAutoCalcForm_Load);
            this.pnlMenu.ResumeLayout(false);
            this.pnlMain.ResumeLayout(false);
            this.panel1.ResumeLayout(false);
            this.linerPanel1.ResumeLayout(false);
            this.linerPanel1.PerformLayout();
            this.linerPanel2.ResumeLayout(false);
            this.linerPanel2.PerformLayout();
            this.linerPanel3.ResumeLayout(false);
            this.linerPanel3.PerformLayout();
            this.ResumeLayout(false);
            this.PerformLayout();

        }

        #endregion

        private System.Windows.Forms.Panel panel1;
        private Ralvero.VALVARIO.KMLib.Controls.KmButton btnCancel;
        private Ralvero.VALVARIO.KMLib.Controls.KmButton btnConfilm;
        private System.Windows.Forms.Panel panel2;
        private System.Windows.Forms.Label label1;
        private System.Windows.Forms.Label lblToolWarning;
        private Ralvero.Common.UI.LinerPanel linerPanel1;
        private System.Windows.Forms.Label label2;
        private Ralvero.Common.UI.LinerPanel linerPanel3;
        private System.Windows.Forms.Panel panel5;
        private System.Windows.Forms.Label label4;
        private Ralvero.Common.UI.LinerPanel linerPanel2;
        private Ralvero.Common.UI.NumericBox numToolDia;
        private System.Windows.Forms.Panel panel4;
        private System.Windows.Forms.Label label3;
        private Ralvero.Common.UI.NumericBox numRadialCut;
        private System.Windows.Forms.Panel panel3;
        private System.Windows.Forms.Label lblCutEndAngle;
        private Ralvero.Common.UI.Editor editor;
    }
}
