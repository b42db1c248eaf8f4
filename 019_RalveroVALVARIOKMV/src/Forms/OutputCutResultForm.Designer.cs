namespace Ralvero.VALVARIO.KMV.Forms
{
    partial class OutputCutResultForm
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
            this.components = new System.ComponentModel.Container();
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(OutputCutResultForm));
            this.btnOk = new Ralvero.VALVARIO.KMLib.Controls.KmButton();
            this.btnCancel = new Ralvero.VALVARIO.KMLib.Controls.KmButton();
            this.lpOuuputSpan = new Ralvero.Common.UI.LinerPanel();
            this.numOutputSpan = new Ralvero.Common.UI.NumericBox();
            this.label1 = new System.Windows.Forms.Label();
            this.label2 = new System.Windows.Forms.Label();
            this.linerPanel1 = new Ralvero.Common.UI.LinerPanel();
            this.btnOutputPath = new Ralvero.VALVARIO.KMLib.Controls.KmButton();
            this.txtOutputFolder = new System.Windows.Forms.TextBox();
            this.label14 = new System.Windows.Forms.Label();
            this.label15 = new System.Windows.Forms.Label();
            this.editor = new Ralvero.Common.UI.Editor(this.components);
            this.lpMacroEnabled = new Ralvero.Common.UI.LinerPanel();
            this.bolMacroOutput = new Ralvero.Common.UI.BoolBox();
            this.label3 = new System.Windows.Forms.Label();
            this.label4 = new System.Windows.Forms.Label();
            this.lpHighSamplingEnabled = new Ralvero.Common.UI.LinerPanel();
            this.bolHighSamplingOut = new Ralvero.Common.UI.BoolBox();
            this.label5 = new System.Windows.Forms.Label();
            this.label6 = new System.Windows.Forms.Label();
            this.lpHighSamplingWarningMsg = new Ralvero.Common.UI.LinerPanel();
            this.label8 = new System.Windows.Forms.Label();
            this.pnlMenu.SuspendLayout();
            this.pnlMain.SuspendLayout();
            this.lpOuuputSpan.SuspendLayout();
            this.linerPanel1.SuspendLayout();
            this.lpMacroEnabled.SuspendLayout();
            this.lpHighSamplingEnabled.SuspendLayout();
            this.lpHighSamplingWarningMsg.SuspendLayout();
            this.SuspendLayout();
            // 
            // pnlMenu
            // 
            this.pnlMenu.Controls.Add(this.btnOk);
            this.pnlMenu.Controls.Add(this.btnCancel);
            this.pnlMenu.Location = new System.Drawing.Point(0, 212);
            this.pnlMenu.Size = new System.Drawing.Size(784, 40);
            // 
            // pnlMain
            // 
            this.pnlMain.AutoSize = true;
            this.pnlMain.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink;
            this.pnlMain.Controls.Add(this.lpHighSamplingWarningMsg);
            this.pnlMain.Controls.Add(this.lpHighSamplingEnabled);
            this.pnlMain.Controls.Add(this.lpMacroEnabled);
            this.pnlMain.Controls.Add(this.lpOuuputSpan);
            this.pnlMain.Controls.Add(this.linerPanel1);
            this.pnlMain.Dock = System.Windows.Forms.DockStyle.Top;
            this.pnlMain.MinimumSize = new System.Drawing.Size(784, 0);
            this.pnlMain.Padding = new System.Windows.Forms.Padding(10);
            this.pnlMain.Size = new System.Drawing.Size(784, 208);
            // 
            // btnOk
            // 
            this.btnOk.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("btnOk.BackgroundImage")));
            this.btnOk.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch;
            this.btnOk.BackgroundSize = 0;
            this.btnOk.DisabledImage = null;
            this.btnOk.Dock = System.Windows.Forms.DockStyle.Right;
            this.btnOk.EnabledImage = null;
            this.btnOk.FillColor = System.Drawing.Color.Transparent;
            this.btnOk.FillColor2 = System.Drawing.Color.Transparent;
            this.btnOk.Image = global::Ralvero.VALVARIO.KMV.Properties.Resources.Ok15;
            this.btnOk.ImageAlign = System.Drawing.ContentAlignment.MiddleRight;
            this.btnOk.Location = new System.Drawing.Point(502, 2);
            this.btnOk.Name = "btnOk";
            this.btnOk.Size = new System.Drawing.Size(140, 36);
            this.btnOk.Style = Ralvero.Common.UI.ButtonStyle.Normal;
            this.btnOk.TabIndex = 0;
            this.btnOk.Text = "||出力||";
            this.btnOk.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText;
            this.btnOk.UseVisualStyleBackColor = true;
            this.btnOk.Click += new System.EventHandler(this.btnOk_Click);
            // 
            // btnCancel
            // 
            this.btnCancel.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("btnCancel.BackgroundImage")));
            this.btnCancel.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch;
            this.btnCancel.BackgroundSize = 0;
            this.btnCancel.DisabledImage = null;
            this.btnCancel.Dock = System.Windows.Forms.DockStyle.Right;
            this.btnCancel.EnabledImage = null;
            this.btnCancel.FillColor = System.Drawing.Color.Transparent;
            this.btnCancel.FillColor2 = System.Drawing.Color.Transparent;
            this.btnCancel.Image = global::Ralvero.VALVARIO.KMV.Properties.Resources.Cancel15;
            this.btnCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleRight;
            this.btnCancel.Location = new System.Drawing.Point(642, 2);
            this.btnCancel.Name = "btnCancel";
            this.btnCancel.Size = new System.Drawing.Size(140, 36);
            this.btnCancel.Style = Ralvero.Common.UI.ButtonStyle.Normal;
            this.btnCancel.TabIndex = 1;
            this.btnCancel.Text = "||キャンセル||";
            this.btnCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText;
            this.btnCancel.UseVisualStyleBackColor = true;
            this.btnCancel.Click += new System.EventHandler(this.btnCancel_Click);
            // 
            // lpOuuputSpan
            // 
            this.lpOuuputSpan.Controls.Add(this.numOutputSpan);
            this.lpOuuputSpan.Controls.Add(this.label1);
            this.lpOuuputSpan.Controls.Add(this.label2);
            this.lpOuuputSpan.Dock = System.Windows.Forms.DockStyle.Top;
            this.lpOuuputSpan.Header.FontSize = 0F;
            this.lpOuuputSpan.Header.ForeColor = System.Drawing.SystemColors.ControlText;
            this.lpOuuputSpan.Header.Padding = new System.Windows.Forms.Padding(0, 0, 4, 0);
            this.lpOuuputSpan.Header.Text = "";
            this.lpOuuputSpan.Header.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.lpOuuputSpan.Header.Visible = false;
            this.lpOuuputSpan.Header.Width = 150;
            this.lpOuuputSpan.Location = new System.Drawing.Point(10, 50);
            this.lpOuuputSpan.Name = "lpOuuputSpan";
            this.lpOuuputSpan.Padding = new System.Windows.Forms.Padding(1);
            this.lpOuuputSpan.Size = new System.Drawing.Size(764, 40);
            this.lpOuuputSpan.TabIndex = 69;
            this.lpOuuputSpan.UnderlineColor = System.Drawing.SystemColors.ControlDark;
            this.lpOuuputSpan.UnderlineVisible = false;
            // 
            // numOutputSpan
            // 
            this.lpOuuputSpan.SetHorizontalDock(this.numOutputSpan, Ralvero.Common.UI.LinerPanelHorizontalDock.Left);
            this.numOutputSpan.Increment = new decimal(new int[] {
            0,
            0,
            0,
            0});
            this.numOutputSpan.Location = new System.Drawing.Point(261, 9);
            this.numOutputSpan.Name = "numOutputSpan";
            this.numOutputSpan.Size = new System.Drawing.Size(103, 23);
            this.numOutputSpan.TabIndex = 1;
            this.numOutputSpan.Text = "1";
            this.numOutputSpan.Value = new decimal(new int[] {
            1,
            0,
            0,
            0});
            this.lpOuuputSpan.SetVerticalDock(this.numOutputSpan, Ralvero.Common.UI.LinerPanelVerticalDock.Center);
            this.numOutputSpan.Validated += new System.EventHandler(this.ctl_Change);
            // 
            // label1
            // 
            this.lpOuuputSpan.SetHorizontalDock(this.label1, Ralvero.Common.UI.LinerPanelHorizontalDock.Left);
            this.label1.Location = new System.Drawing.Point(251, 1);
            this.label1.Name = "label1";
            this.label1.Size = new System.Drawing.Size(10, 38);
            this.label1.TabIndex = 29;
            this.label1.Text = "\u3000";
            this.label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            this.lpOuuputSpan.SetVerticalDock(this.label1, Ralvero.Common.UI.LinerPanelVerticalDock.Fill);
            // 
            // label2
            // 
            this.lpOuuputSpan.SetHorizontalDock(this.label2, Ralvero.Common.UI.LinerPanelHorizontalDock.Left);
            this.label2.Location = new System.Drawing.Point(1, 1);
            this.label2.Name = "label2";
            this.label2.Size = new System.Drawing.Size(250, 38);
            this.label2.TabIndex = 36;
            this.label2.Text = "||測定データ出力間隔[sec]||";
            this.label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
            this.lpOuuputSpan.SetVerticalDock(this.label2, Ralvero.Common.UI.LinerPanelVerticalDock.Fill);
            // 
            // linerPanel1
            // 
            this.linerPanel1.Controls.Add(this.btnOutputPath);
            this.linerPanel1.Controls.Add(this.txtOutputFolder);
            this.linerPanel1.Controls.Add(this.label14);
            this.linerPanel1.Controls.Add(this.label15);
            this.linerPanel1.Dock = System.Windows.Forms.DockStyle.Top;
            this.linerPanel1.Header.FontSize = 0F;
            this.linerPanel1.Header.ForeColor = System.Drawing.SystemColors.ControlText;
            this.linerPanel1.Header.Padding = new System.Windows.Forms.Padding(0, 0, 4, 0);
            this.linerPanel1.Header.Text = "";
            this.linerPanel1.Header.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.linerPanel1.Header.Visible = false;
            this.linerPanel1.Header.Width = 150;
            this.linerPanel1.Location = new System.Drawing.Point(10, 10);
            this.linerPanel1.Name = "linerPanel1";
            this.linerPanel1.Padding = new System.Windows.Forms.Padding(1);
            this.linerPanel1.Size = new System.Drawing.Size(764, 40);
            this.linerPanel1.TabIndex = 67;
            this.linerPanel1.UnderlineColor = System.Drawing.SystemColors.ControlDark;
            this.linerPanel1.UnderlineVisible = false;
            // 
            // btnOutputPath
            // 
            this.btnOutputPath.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("btnOutputPath.BackgroundImage")));
            this.btnOutputPath.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch;
            this.btnOutputPath.BackgroundSize = 0;
            this.btnOutputPath.DisabledImage = null;
            this.btnOutputPath.EnabledImage = null;
            this.btnOutputPath.FillColor = System.Drawing.Color.Transparent;
            this.btnOutputPath.FillColor2 = System.Drawing.Color.Transparent;
            this.btnOutputPath.FlatAppearance.BorderSize = 0;
            this.btnOutputPath.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
            this.linerPanel1.SetHorizontalDock(this.btnOutputPath, Ralvero.Common.UI.LinerPanelHorizontalDock.Right);
            this.btnOutputPath.Image = global::Ralvero.VALVARIO.KMV.Properties.Resources.Folder;
            this.btnOutputPath.Location = new System.Drawing.Point(733, 1);
            this.btnOutputPath.Name = "btnOutputPath";
            this.btnOutputPath.Size = new System.Drawing.Size(30, 38);
            this.btnOutputPath.Style = Ralvero.Common.UI.ButtonStyle.Normal;
            this.btnOutputPath.TabIndex = 37;
            this.btnOutputPath.UseVisualStyleBackColor = true;
            this.linerPanel1.SetVerticalDock(this.btnOutputPath, Ralvero.Common.UI.LinerPanelVerticalDock.Fill);
            this.btnOutputPath.Click += new System.EventHandler(this.btnOutputPath_Click);
            // 
            // txtOutputFolder
            // 
            this.linerPanel1.SetHorizontalDock(this.txtOutputFolder, Ralvero.Common.UI.LinerPanelHorizontalDock.Fill);
            this.txtOutputFolder.Location = new System.Drawing.Point(261, 9);
            this.txtOutputFolder.Name = "txtOutputFolder";
            this.txtOutputFolder.Size = new System.Drawing.Size(472, 23);
            this.txtOutputFolder.TabIndex = 0;
            this.linerPanel1.SetVerticalDock(this.txtOutputFolder, Ralvero.Common.UI.LinerPanelVerticalDock.Center);
            this.txtOutputFolder.Validated += new System.EventHandler(this.ctl_Change);
            // 
            // label14
            // 
            this.linerPanel1.SetHorizontalDock(this.label14, Ralvero.Common.UI.LinerPanelHorizontalDock.Left);
            this.label14.Location = new System.Drawing.Point(251, 1);
            this.label14.Name = "label14";
            this.label14.Size = new System.Drawing.Size(10, 38);
            this.label14.TabIndex = 29;
            this.label14.Text = "\u3000";
            this.label14.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            this.linerPanel1.SetVerticalDock(this.label14, Ralvero.Common.UI.LinerPanelVerticalDock.Fill);
            // 
            // label15
            // 
            this.linerPanel1.SetHorizontalDock(this.label15, Ralvero.Common.UI.LinerPanelHorizontalDock.Left);
            this.label15.Location = new System.Drawing.Point(1, 1);
            this.label15.Name = "label15";
            this.label15.Size = new System.Drawing.Size(250, 38);
            this.label15.TabIndex = 36;
            this.label15.Text = "||出力ファイル||";
            this.label15.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
            this.linerPanel1.SetVerticalDock(this.label15, Ralvero.Common.UI.LinerPanelVerticalDock.Fill);
            // 
            // editor
            // 
            this.editor.ConfigToCtl += new System.EventHandler(this.editor_ConfigToCtl);
            this.editor.CtlToConfig += new System.EventHandler(this.editor_CtlToConfig);
            this.editor.Validate += new System.EventHandler(this.editor_Validate);
            // 
            // lpMacroEnabled
            // 
            this.lpMacroEnabled.Controls.Add(this.bolMacroOutput);
            this.lpMacroEnabled.Controls.Add(this.label3);
            this.lpMacroEnabled.Controls.Add(this.label4);
            this.lpMacroEnabled.Dock = System.Windows.Forms.DockStyle.Top;
            this.lpMacroEnabled.Header.FontSize = 0F;
            this.lpMacroEnabled.Header.ForeColor = System.Drawing.SystemColors.ControlText;
            this.lpMacroEnabled.Header.Padding = new System.Windows.Forms.Padding(0, 0, 4, 0);
            this.lpMacroEnabled.Header.Text = "";
            this.lpMacroEnabled.Header.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.lpMacroEnabled.Header.Visible = false;
            this.lpMacroEnabled.Header.Width = 150;
            this.lpMacroEnabled.Location = new System.Drawing.Point(10, 90);
            this.lpMacroEnabled.Name = "lpMacroEnabled";
            this.lpMacroEnabled.Padding = new System.Windows.Forms.Padding(1);
            this.lpMacroEnabled.Size = new System.Drawing.Size(764, 40);
            this.lpMacroEnabled.TabIndex = 70;
            this.lpMacroEnabled.UnderlineColor = System.Drawing.SystemColors.ControlDark;
            this.lpMacroEnabled.UnderlineVisible = false;
            // 
            // bolMacroOutput
            // 
            this.bolMacroOutput.FalseText = "||無効||";
            this.lpMacroEnabled.SetHorizontalDock(this.bolMacroOutput, Ralvero.Common.UI.LinerPanelHorizontalDock.Left);
            this.bolMacroOutput.IsVertical = false;
            this.bolMacroOutput.Location = new System.Drawing.Point(261, 1);
            this.bolMacroOutput.Name = "bolMacroOutput";
            this.bolMacroOutput.ReversArrange = false;
            this.bolMacroOutput.Size = new System.Drawing.Size(248, 38);
            this.bolMacroOutput.Style = Ralvero.Common.UI.BoolBoxStyle.Normal;
            this.bolMacroOutput.TabIndex = 37;
            this.bolMacroOutput.TrueText = "||有効||";
            this.bolMacroOutput.Value = true;
            this.lpMacroEnabled.SetVerticalDock(this.bolMacroOutput, Ralvero.Common.UI.LinerPanelVerticalDock.Fill);
            this.bolMacroOutput.ValueChanged += new System.EventHandler(this.ctl_Change);
            // 
            // label3
            // 
            this.lpMacroEnabled.SetHorizontalDock(this.label3, Ralvero.Common.UI.LinerPanelHorizontalDock.Left);
            this.label3.Location = new System.Drawing.Point(251, 1);
            this.label3.Name = "label3";
            this.label3.Size = new System.Drawing.Size(10, 38);
            this.label3.TabIndex = 29;
            this.label3.Text = "\u3000";
            this.label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            this.lpMacroEnabled.SetVerticalDock(this.label3, Ralvero.Common.UI.LinerPanelVerticalDock.Fill);
            // 
            // label4
            // 
            this.lpMacroEnabled.SetHorizontalDock(this.label4, Ralvero.Common.UI.LinerPanelHorizontalDock.Left);
            this.label4.Location = new System.Drawing.Point(1, 1);
            this.label4.Name = "label4";
            this.label4.Size = new System.Drawing.Size(250, 38);
            this.label4.TabIndex = 36;
            this.label4.Text = "||加工条件シート出力||";
            this.label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
            this.lpMacroEnabled.SetVerticalDock(this.label4, Ralvero.Common.UI.LinerPanelVerticalDock.Fill);
            // 
            // lpHighSamplingEnabled
            // 
            this.lpHighSamplingEnabled.Controls.Add(this.bolHighSamplingOut);
            this.lpHighSamplingEnabled.Controls.Add(this.label5);
            this.lpHighSamplingEnabled.Controls.Add(this.label6);
            this.lpHighSamplingEnabled.Dock = System.Windows.Forms.DockStyle.Top;
            this.lpHighSamplingEnabled.Header.FontSize = 0F;
            this.lpHighSamplingEnabled.Header.ForeColor = System.Drawing.SystemColors.ControlText;
            this.lpHighSamplingEnabled.Header.Padding = new System.Windows.Forms.Padding(0, 0, 4, 0);
            this.lpHighSamplingEnabled.Header.Text = "";
            this.lpHighSamplingEnabled.Header.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.lpHighSamplingEnabled.Header.Visible = false;
            this.lpHighSamplingEnabled.Header.Width = 150;
            this.lpHighSamplingEnabled.Location = new System.Drawing.Point(10, 130);
            this.lpHighSamplingEnabled.Name = "lpHighSamplingEnabled";
            this.lpHighSamplingEnabled.Padding = new System.Windows.Forms.Padding(1);
            this.lpHighSamplingEnabled.Size = new System.Drawing.Size(764, 40);
            this.lpHighSamplingEnabled.TabIndex = 71;
            this.lpHighSamplingEnabled.UnderlineColor = System.Drawing.SystemColors.ControlDark;
            this.lpHighSamplingEnabled.UnderlineVisible = false;
            // 
            // bolHighSamplingOut
            // 
            this.bolHighSamplingOut.FalseText = "||無効||";
            this.lpHighSamplingEnabled.SetHorizontalDock(this.bolHighSamplingOut, Ralvero.Common.UI.LinerPanelHorizontalDock.Left);
            this.bolHighSamplingOut.IsVertical = false;
            this.bolHighSamplingOut.Location = new System.Drawing.Point(261, 1);
            this.bolHighSamplingOut.Name = "bolHighSamplingOut";
            this.bolHighSamplingOut.ReversArrange = false;
            this.bolHighSamplingOut.Size = new System.Drawing.Size(248, 38);
            this.bolHighSamplingOut.Style = Ralvero.Common.UI.BoolBoxStyle.Normal;
            this.bolHighSamplingOut.TabIndex = 37;
            this.bolHighSamplingOut.TrueText = "||有効||";
            this.bolHighSamplingOut.Value = true;
            this.lpHighSamplingEnabled.SetVerticalDock(this.bolHighSamplingOut, Ralvero.Common.UI.LinerPanelVerticalDock.Fill);
            this.bolHighSamplingOut.ValueChanged += new System.EventHandler(this.ctl_Change);
            // 
            // label5
            // 
            this.lpHighSamplingEnabled.SetHorizontalDock(this.label5, Ralvero.Common.UI.LinerPanelHorizontalDock.Left);
            this.label5.Location = new System.Drawing.Point(251, 1);
            this.label5.Name = "label5";
            this.label5.Size = new System.Drawing.Size(10, 38);
            this.label5.TabIndex = 29;
            this.label5.Text = "\u3000";
            this.label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            this.lpHighSamplingEnabled.SetVerticalDock(this.label5, Ralvero.Common.UI.LinerPanelVerticalDock.Fill);
            // 
            // label6
            // 
            this.label6.Font = new System.Drawing.Font("MS UI Gothic", 11.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.lpHighSamplingEnabled.SetHorizontalDock(this.label6, Ralvero.Common.UI.LinerPanelHorizontalDock.Left);
            this.label6.Location = new System.Drawing.Point(1, 1);
            this.label6.Name = "label6";
            this.label6.Size = new System.Drawing.Size(250, 38);
            this.label6.TabIndex = 36;
            this.label6.Text = "||高サンプリング測定結果出力||";
            this.label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
            this.lpHighSamplingEnabled.SetVerticalDock(this.label6, Ralvero.Common.UI.LinerPanelVerticalDock.Fill);
            // 
            // lpHighSamplingWarningMsg
            // 
            this.lpHighSamplingWarningMsg.Controls.Add(this.label8);
            this.lpHighSamplingWarningMsg.Dock = System.Windows.Forms.DockStyle.Top;
            this.lpHighSamplingWarningMsg.Header.FontSize = 0F;
            this.lpHighSamplingWarningMsg.Header.ForeColor = System.Drawing.SystemColors.ControlText;
            this.lpHighSamplingWarningMsg.Header.Padding = new System.Windows.Forms.Padding(0, 0, 4, 0);
            this.lpHighSamplingWarningMsg.Header.Text = "";
            this.lpHighSamplingWarningMsg.Header.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.lpHighSamplingWarningMsg.Header.Visible = false;
            this.lpHighSamplingWarningMsg.Header.Width = 150;
            this.lpHighSamplingWarningMsg.Location = new System.Drawing.Point(10, 170);
            this.lpHighSamplingWarningMsg.Name = "lpHighSamplingWarningMsg";
            this.lpHighSamplingWarningMsg.Padding = new System.Windows.Forms.Padding(1);
            this.lpHighSamplingWarningMsg.Size = new System.Drawing.Size(764, 28);
            this.lpHighSamplingWarningMsg.TabIndex = 72;
            this.lpHighSamplingWarningMsg.UnderlineColor = System.Drawing.SystemColors.ControlDark;
            this.lpHighSamplingWarningMsg.UnderlineVisible = false;
            // 
            // label8
            // 
            this.label8.Font = new System.Drawing.Font("MS UI Gothic", 11.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.lpHighSamplingWarningMsg.SetHorizontalDock(this.label8, Ralvero.Common.UI.LinerPanelHorizontalDock.Left);
            this.label8.Location = new System.Drawing.Point(1, 1);
            this.label8.Name = "label8";
            this.label8.Size = new System.Drawing.Size(508, 26);
            this.label8.TabIndex = 36;
            this.label8.Text = "||高サンプリング測定グラフを表示することで有効にする事ができます。||";
            this.label8.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
            this.lpHighSamplingWarningMsg.SetVerticalDock(this.label8, Ralvero.Common.UI.LinerPanelVerticalDock.Fill);
            // 
            // OutputCutResultForm
            // 
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None;
            this.AutoSize = true;
            this.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink;
            this.ClientSize = new System.Drawing.Size(784, 252);
            this.MinimumSize = new System.Drawing.Size(800, 0);
            this.Name = "OutputCutResultForm";
            this.Text = "||測定データ出力設定||";
            this.Load += new System.EventHandler(this.OutputCutResultForm_Load);
            this.pnlMenu.ResumeLayout(false);
            this.pnlMain.ResumeLayout(false);
            this.lpOuuputSpan.ResumeLayout(false);
            this.lpOuuputSpan.PerformLayout();
            this.linerPanel1.ResumeLayout(false);
            this.linerPanel1.PerformLayout();
            this.lpMacroEnabled.ResumeLayout(false);
            this.lpHighSamplingEnabled.ResumeLayout(false);
            this.lpHighSamplingWarningMsg.ResumeLayout(false);
            this.ResumeLayout(false);
            this.PerformLayout();
        }

        private Ralvero.VALVARIO.KMLib.Controls.KmButton btnOk;
        private Ralvero.VALVARIO.KMLib.Controls.KmButton btnCancel;
        private Ralvero.Common.UI.LinerPanel lpOuuputSpan;
        private Ralvero.Common.UI.NumericBox numOutputSpan;
        private System.Windows.Forms.Label label1;
        private System.Windows.Forms.Label label2;
        private Ralvero.Common.UI.LinerPanel linerPanel1;
        private System.Windows.Forms.TextBox txtOutputFolder;
        private System.Windows.Forms.Label label14;
        private System.Windows.Forms.Label label15;
        private Ralvero.VALVARIO.KMLib.Controls.KmButton btnOutputPath;
        private Ralvero.Common.UI.Editor editor;
        private Ralvero.Common.UI.LinerPanel lpMacroEnabled;
        private Ralvero.Common.UI.BoolBox bolMacroOutput;
        private System.Windows.Forms.Label label3;
        private System.Windows.Forms.Label label4;
        private Ralvero.Common.UI.LinerPanel lpHighSamplingWarningMsg;
        private System.Windows.Forms.Label label8;
        private Ralvero.Common.UI.LinerPanel lpHighSamplingEnabled;
        private Ralvero.Common.UI.BoolBox bolHighSamplingOut;
        private System.Windows.Forms.Label label5;
        private System.Windows.Forms.Label label6;
    }
}
