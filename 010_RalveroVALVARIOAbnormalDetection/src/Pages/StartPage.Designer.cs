namespace Ralvero.VALVARIO.AbnormalDetectionAiPlugin.Pages
{
    partial class StartPage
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
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(StartPage));
            this.linerPanel1 = new Ralvero.Common.UI.LinerPanel();
            this.panel1 = new System.Windows.Forms.Panel();
            this.linerPanel3 = new Ralvero.Common.UI.LinerPanel();
            this.panel9 = new System.Windows.Forms.Panel();
            this.btnTestOnly = new Ralvero.VALVARIO.KMLib.Controls.KmButton();
            this.panel7 = new System.Windows.Forms.Panel();
            this.btnOldResult = new Ralvero.VALVARIO.KMLib.Controls.KmButton();
            this.panel10 = new System.Windows.Forms.Panel();
            this.panel8 = new System.Windows.Forms.Panel();
            this.linerPanel2 = new Ralvero.Common.UI.LinerPanel();
            this.btnCsv = new Ralvero.VALVARIO.KMLib.Controls.KmButton();
            this.panel3 = new System.Windows.Forms.Panel();
            this.btnHighSampling = new Ralvero.VALVARIO.KMLib.Controls.KmButton();
            this.panel11 = new System.Windows.Forms.Panel();
            this.btnMachineDiagnosis = new Ralvero.VALVARIO.KMLib.Controls.KmButton();
            this.panel6 = new System.Windows.Forms.Panel();
            this.btnProcess = new Ralvero.VALVARIO.KMLib.Controls.KmButton();
            this.panel4 = new System.Windows.Forms.Panel();
            this.label2 = new System.Windows.Forms.Label();
            this.panel2 = new System.Windows.Forms.Panel();
            this.label1 = new System.Windows.Forms.Label();
            this.panel5 = new System.Windows.Forms.Panel();
            this.pnlMain.SuspendLayout();
            this.linerPanel1.SuspendLayout();
            this.panel1.SuspendLayout();
            this.linerPanel3.SuspendLayout();
            this.linerPanel2.SuspendLayout();
            this.SuspendLayout();
            // 
            // pnlMain
            // 
            this.pnlMain.Controls.Add(this.linerPanel1);
            this.pnlMain.Size = new System.Drawing.Size(1031, 600);
            this.pnlMain.TabIndex = 1;
            // 
            // linerPanel1
            // 
            this.linerPanel1.Controls.Add(this.panel1);
            this.linerPanel1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.linerPanel1.Header.FontSize = 0F;
            this.linerPanel1.Header.ForeColor = System.Drawing.SystemColors.ControlText;
            this.linerPanel1.Header.Padding = new System.Windows.Forms.Padding(0, 0, 4, 0);
            this.linerPanel1.Header.Text = "";
            this.linerPanel1.Header.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.linerPanel1.Header.Visible = false;
            this.linerPanel1.Header.Width = 150;
            this.linerPanel1.Location = new System.Drawing.Point(0, 0);
            this.linerPanel1.Name = "linerPanel1";
            this.linerPanel1.Size = new System.Drawing.Size(1031, 600);
            this.linerPanel1.TabIndex = 2;
            this.linerPanel1.UnderlineColor = System.Drawing.SystemColors.ControlDark;
            this.linerPanel1.UnderlineVisible = false;
            // 
            // panel1
            // 
            this.panel1.AutoSize = true;
            this.panel1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink;
            this.panel1.Controls.Add(this.linerPanel3);
            this.panel1.Controls.Add(this.panel8);
            this.panel1.Controls.Add(this.linerPanel2);
            this.panel1.Controls.Add(this.panel4);
            this.panel1.Controls.Add(this.label2);
            this.panel1.Controls.Add(this.panel2);
            this.panel1.Controls.Add(this.label1);
            this.panel1.Controls.Add(this.panel5);
            this.linerPanel1.SetHorizontalDock(this.panel1, Ralvero.Common.UI.LinerPanelHorizontalDock.Center);
            this.panel1.Location = new System.Drawing.Point(60, 0);
            this.panel1.MaximumSize = new System.Drawing.Size(910, 0);
            this.panel1.MinimumSize = new System.Drawing.Size(910, 0);
            this.panel1.Name = "panel1";
            this.panel1.Size = new System.Drawing.Size(910, 510);
            this.panel1.TabIndex = 0;
            this.linerPanel1.SetVerticalDock(this.panel1, Ralvero.Common.UI.LinerPanelVerticalDock.Top);
            // 
            // linerPanel3
            // 
            this.linerPanel3.Controls.Add(this.panel9);
            this.linerPanel3.Controls.Add(this.btnTestOnly);
            this.linerPanel3.Controls.Add(this.panel7);
            this.linerPanel3.Controls.Add(this.btnOldResult);
            this.linerPanel3.Controls.Add(this.panel10);
            this.linerPanel3.Dock = System.Windows.Forms.DockStyle.Top;
            this.linerPanel3.Header.FontSize = 0F;
            this.linerPanel3.Header.ForeColor = System.Drawing.SystemColors.ControlText;
            this.linerPanel3.Header.Padding = new System.Windows.Forms.Padding(0, 0, 4, 0);
            this.linerPanel3.Header.Text = "";
            this.linerPanel3.Header.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.linerPanel3.Header.Visible = false;
            this.linerPanel3.Header.Width = 150;
            this.linerPanel3.Location = new System.Drawing.Point(0, 390);
            this.linerPanel3.Name = "linerPanel3";
            this.linerPanel3.Size = new System.Drawing.Size(910, 120);
            this.linerPanel3.TabIndex = 10;
            this.linerPanel3.UnderlineColor = System.Drawing.SystemColors.ControlDark;
            this.linerPanel3.UnderlineVisible = false;
            // 
            // panel9
            // 
            this.linerPanel3.SetHorizontalDock(this.panel9, Ralvero.Common.UI.LinerPanelHorizontalDock.Left);
            this.panel9.Location = new System.Drawing.Point(680, 0);
            this.panel9.Name = "panel9";
            this.panel9.Size = new System.Drawing.Size(230, 120);
            this.panel9.TabIndex = 7;
            this.linerPanel3.SetVerticalDock(this.panel9, Ralvero.Common.UI.LinerPanelVerticalDock.Fill);
            // 
            // btnTestOnly
            // 
            this.btnTestOnly.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("btnTestOnly.BackgroundImage")));
            this.btnTestOnly.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch;
            this.btnTestOnly.BackgroundSize = 0;
            this.btnTestOnly.DisabledImage = null;
            this.btnTestOnly.EnabledImage = null;
            this.btnTestOnly.FillColor = System.Drawing.Color.Transparent;
            this.btnTestOnly.FillColor2 = System.Drawing.Color.Transparent;
            this.btnTestOnly.Font = new System.Drawing.Font("MS UI Gothic", 15.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.linerPanel3.SetHorizontalDock(this.btnTestOnly, Ralvero.Common.UI.LinerPanelHorizontalDock.Fill);
            this.btnTestOnly.Location = new System.Drawing.Point(460, 0);
            this.btnTestOnly.Name = "btnTestOnly";
            this.btnTestOnly.Size = new System.Drawing.Size(220, 120);
            this.btnTestOnly.Style = Ralvero.Common.UI.ButtonStyle.Normal;
            this.btnTestOnly.TabIndex = 5;
            this.btnTestOnly.Text = "||以前の学習結果で推論||";
            this.btnTestOnly.UseVisualStyleBackColor = true;
            this.linerPanel3.SetVerticalDock(this.btnTestOnly, Ralvero.Common.UI.LinerPanelVerticalDock.Fill);
            this.btnTestOnly.Click += new System.EventHandler(this.btnTestOnly_Click);
            // 
            // panel7
            // 
            this.linerPanel3.SetHorizontalDock(this.panel7, Ralvero.Common.UI.LinerPanelHorizontalDock.Left);
            this.panel7.Location = new System.Drawing.Point(450, 0);
            this.panel7.Name = "panel7";
            this.panel7.Size = new System.Drawing.Size(10, 120);
            this.panel7.TabIndex = 6;
            this.linerPanel3.SetVerticalDock(this.panel7, Ralvero.Common.UI.LinerPanelVerticalDock.Fill);
            // 
            // btnOldResult
            // 
            this.btnOldResult.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("btnOldResult.BackgroundImage")));
            this.btnOldResult.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch;
            this.btnOldResult.BackgroundSize = 0;
            this.btnOldResult.DisabledImage = null;
            this.btnOldResult.EnabledImage = null;
            this.btnOldResult.FillColor = System.Drawing.Color.Transparent;
            this.btnOldResult.FillColor2 = System.Drawing.Color.Transparent;
            this.btnOldResult.Font = new System.Drawing.Font("MS UI Gothic", 15.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.linerPanel3.SetHorizontalDock(this.btnOldResult, Ralvero.Common.UI.LinerPanelHorizontalDock.Fill);
            this.btnOldResult.Location = new System.Drawing.Point(230, 0);
            this.btnOldResult.Name = "btnOldResult";
            this.btnOldResult.Size = new System.Drawing.Size(220, 120);
            this.btnOldResult.Style = Ralvero.Common.UI.ButtonStyle.Normal;
            this.btnOldResult.TabIndex = 2;
            this.btnOldResult.Text = "||以前の学習結果からデータを選択||";
            this.btnOldResult.UseVisualStyleBackColor = true;
            this.linerPanel3.SetVerticalDock(this.btnOldResult, Ralvero.Common.UI.LinerPanelVerticalDock.Fill);
            this.btnOldResult.Click += new System.EventHandler(this.btnOldResult_Click);
            // 
            // panel10
            // 
            this.linerPanel3.SetHorizontalDock(this.panel10, Ralvero.Common.UI.LinerPanelHorizontalDock.Left);
            this.panel10.Location = new System.Drawing.Point(0, 0);
            this.panel10.Name = "panel10";
            this.panel10.Size = new System.Drawing.Size(230, 120);
            this.panel10.TabIndex = 7;
            this.linerPanel3.SetVerticalDock(this.panel10, Ralvero.Common.UI.LinerPanelVerticalDock.Fill);
            // 
            // panel8
            // 
            this.panel8.Dock = System.Windows.Forms.DockStyle.Top;
            this.panel8.Location = new System.Drawing.Point(0, 380);
            this.panel8.Name = "panel8";
            this.panel8.Size = new System.Drawing.Size(910, 10);
            this.panel8.TabIndex = 8;
            // 
            // linerPanel2
            // 
            this.linerPanel2.Controls.Add(this.btnCsv);
            this.linerPanel2.Controls.Add(this.panel3);
            this.linerPanel2.Controls.Add(this.btnHighSampling);
            this.linerPanel2.Controls.Add(this.panel11);
            this.linerPanel2.Controls.Add(this.btnMachineDiagnosis);
            this.linerPanel2.Controls.Add(this.panel6);
            this.linerPanel2.Controls.Add(this.btnProcess);
            this.linerPanel2.Dock = System.Windows.Forms.DockStyle.Top;
            this.linerPanel2.Header.FontSize = 0F;
            this.linerPanel2.Header.ForeColor = System.Drawing.SystemColors.ControlText;
            this.linerPanel2.Header.Padding = new System.Windows.Forms.Padding(0, 0, 4, 0);
            this.linerPanel2.Header.Text = "";
            this.linerPanel2.Header.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.linerPanel2.Header.Visible = false;
            this.linerPanel2.Header.Width = 150;
            this.linerPanel2.Location = new System.Drawing.Point(0, 260);
            this.linerPanel2.Name = "linerPanel2";
            this.linerPanel2.Size = new System.Drawing.Size(910, 120);
            this.linerPanel2.TabIndex = 9;
            this.linerPanel2.UnderlineColor = System.Drawing.SystemColors.ControlDark;
            this.linerPanel2.UnderlineVisible = false;
            // 
            // btnCsv
            // 
            this.btnCsv.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("btnCsv.BackgroundImage")));
            this.btnCsv.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch;
            this.btnCsv.BackgroundSize = 0;
            this.btnCsv.DisabledImage = null;
            this.btnCsv.EnabledImage = null;
            this.btnCsv.FillColor = System.Drawing.Color.Transparent;
            this.btnCsv.FillColor2 = System.Drawing.Color.Transparent;
            this.btnCsv.Font = new System.Drawing.Font("MS UI Gothic", 15.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.linerPanel2.SetHorizontalDock(this.btnCsv, Ralvero.Common.UI.LinerPanelHorizontalDock.Fill);
            this.btnCsv.Location = new System.Drawing.Point(690, 0);
            this.btnCsv.Name = "btnCsv";
            this.btnCsv.Size = new System.Drawing.Size(220, 120);
            this.btnCsv.Style = Ralvero.Common.UI.ButtonStyle.Normal;
            this.btnCsv.TabIndex = 1;
            this.btnCsv.Text = "||CSVファイル||";
            this.btnCsv.UseVisualStyleBackColor = true;
            this.linerPanel2.SetVerticalDock(this.btnCsv, Ralvero.Common.UI.LinerPanelVerticalDock.Fill);
            this.btnCsv.Click += new System.EventHandler(this.btnCsv_Click);
            // 
            // panel3
            // 
            this.linerPanel2.SetHorizontalDock(this.panel3, Ralvero.Common.UI.LinerPanelHorizontalDock.Left);
            this.panel3.Location = new System.Drawing.Point(680, 0);
            this.panel3.Name = "panel3";
            this.panel3.Size = new System.Drawing.Size(10, 120);
            this.panel3.TabIndex = 3;
            this.linerPanel2.SetVerticalDock(this.panel3, Ralvero.Common.UI.LinerPanelVerticalDock.Fill);
            // 
            // btnHighSampling
            // 
            this.btnHighSampling.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("btnHighSampling.BackgroundImage")));
            this.btnHighSampling.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch;
            this.btnHighSampling.BackgroundSize = 0;
            this.btnHighSampling.DisabledImage = null;
            this.btnHighSampling.EnabledImage = null;
            this.btnHighSampling.FillColor = System.Drawing.Color.Transparent;
            this.btnHighSampling.FillColor2 = System.Drawing.Color.Transparent;
            this.btnHighSampling.Font = new System.Drawing.Font("MS UI Gothic", 15.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.linerPanel2.SetHorizontalDock(this.btnHighSampling, Ralvero.Common.UI.LinerPanelHorizontalDock.Fill);
            this.btnHighSampling.Location = new System.Drawing.Point(460, 0);
            this.btnHighSampling.Name = "btnHighSampling";
            this.btnHighSampling.Size = new System.Drawing.Size(220, 120);
            this.btnHighSampling.Style = Ralvero.Common.UI.ButtonStyle.Normal;
            this.btnHighSampling.TabIndex = 6;
            this.btnHighSampling.Text = "||高サンプリングデータ||";
            this.btnHighSampling.UseVisualStyleBackColor = true;
            this.linerPanel2.SetVerticalDock(this.btnHighSampling, Ralvero.Common.UI.LinerPanelVerticalDock.Fill);
            this.btnHighSampling.Click += new System.EventHandler(this.btnHighSampling_Click);
            // 
            // panel11
            // 
            this.linerPanel2.SetHorizontalDock(this.panel11, Ralvero.Common.UI.LinerPanelHorizontalDock.Left);
            this.panel11.Location = new System.Drawing.Point(450, 0);
            this.panel11.Name = "panel11";
            this.panel11.Size = new System.Drawing.Size(10, 120);
            this.panel11.TabIndex = 7;
            this.linerPanel2.SetVerticalDock(this.panel11, Ralvero.Common.UI.LinerPanelVerticalDock.Fill);
            // 
            // btnMachineDiagnosis
            // 
            this.btnMachineDiagnosis.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("btnMachineDiagnosis.BackgroundImage")));
            this.btnMachineDiagnosis.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch;
            this.btnMachineDiagnosis.BackgroundSize = 0;
            this.btnMachineDiagnosis.DisabledImage = null;
            this.btnMachineDiagnosis.EnabledImage = null;
            this.btnMachineDiagnosis.FillColor = System.Drawing.Color.Transparent;
            this.btnMachineDiagnosis.FillColor2 = System.Drawing.Color.Transparent;
            this.btnMachineDiagnosis.Font = new System.Drawing.Font("MS UI Gothic", 15.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.linerPanel2.SetHorizontalDock(this.btnMachineDiagnosis, Ralvero.Common.UI.LinerPanelHorizontalDock.Fill);
            this.btnMachineDiagnosis.Location = new System.Drawing.Point(230, 0);
            this.btnMachineDiagnosis.Name = "btnMachineDiagnosis";
            this.btnMachineDiagnosis.Size = new System.Drawing.Size(220, 120);
            this.btnMachineDiagnosis.Style = Ralvero.Common.UI.ButtonStyle.Normal;
            this.btnMachineDiagnosis.TabIndex = 5;
            this.btnMachineDiagnosis.Text = "||設備故障診断||";
            this.btnMachineDiagnosis.UseVisualStyleBackColor = true;
            this.linerPanel2.SetVerticalDock(this.btnMachineDiagnosis, Ralvero.Common.UI.LinerPanelVerticalDock.Fill);
            this.btnMachineDiagnosis.Click += new System.EventHandler(this.btnMachineDiagnosis_Click);
            // 
            // panel6
            // 
            this.linerPanel2.SetHorizontalDock(this.panel6, Ralvero.Common.UI.LinerPanelHorizontalDock.Left);
            this.panel6.Location = new System.Drawing.Point(220, 0);
            this.panel6.Name = "panel6";
            this.panel6.Size = new System.Drawing.Size(10, 120);
            this.panel6.TabIndex = 4;
            this.linerPanel2.SetVerticalDock(this.panel6, Ralvero.Common.UI.LinerPanelVerticalDock.Fill);
            // 
            // btnProcess
            // 
            this.btnProcess.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("btnProcess.BackgroundImage")));
            this.btnProcess.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch;
            this.btnProcess.BackgroundSize = 0;
            this.btnProcess.DisabledImage = null;
            this.btnProcess.EnabledImage = null;
            this.btnProcess.FillColor = System.Drawing.Color.Transparent;
            this.btnProcess.FillColor2 = System.Drawing.Color.Transparent;
            this.btnProcess.Font = new System.Drawing.Font("MS UI Gothic", 15.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.linerPanel2.SetHorizontalDock(this.btnProcess, Ralvero.Common.UI.LinerPanelHorizontalDock.Fill);
            this.btnProcess.Location = new System.Drawing.Point(0, 0);
            this.btnProcess.Name = "btnProcess";
            this.btnProcess.Size = new System.Drawing.Size(220, 120);
            this.btnProcess.Style = Ralvero.Common.UI.ButtonStyle.Normal;
            this.btnProcess.TabIndex = 0;
            this.btnProcess.Text = "||KOM-MICS\r\n工程データ||";
            this.btnProcess.UseVisualStyleBackColor = true;
            this.linerPanel2.SetVerticalDock(this.btnProcess, Ralvero.Common.UI.LinerPanelVerticalDock.Fill);
            this.btnProcess.Click += new System.EventHandler(this.btnProcess_Click);
            // 
            // panel4
            // 
            this.panel4.Dock = System.Windows.Forms.DockStyle.Top;
            this.panel4.Location = new System.Drawing.Point(0, 210);
            this.panel4.Name = "panel4";
            this.panel4.Size = new System.Drawing.Size(910, 50);
            this.panel4.TabIndex = 7;
            // 
            // label2
            // 
            this.label2.Dock = System.Windows.Forms.DockStyle.Top;
            this.label2.Font = new System.Drawing.Font("MS UI Gothic", 15.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.label2.Location = new System.Drawing.Point(0, 180);
            this.label2.Name = "label2";
            this.label2.Size = new System.Drawing.Size(910, 30);
            this.label2.TabIndex = 4;
            this.label2.Text = "||異常検知の対象とするデータを選択してください。||";
            this.label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // panel2
            // 
            this.panel2.Dock = System.Windows.Forms.DockStyle.Top;
            this.panel2.Location = new System.Drawing.Point(0, 130);
            this.panel2.Name = "panel2";
            this.panel2.Size = new System.Drawing.Size(910, 50);
            this.panel2.TabIndex = 2;
            // 
            // label1
            // 
            this.label1.Dock = System.Windows.Forms.DockStyle.Top;
            this.label1.Font = new System.Drawing.Font("MS UI Gothic", 26.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.label1.Location = new System.Drawing.Point(0, 10);
            this.label1.Name = "label1";
            this.label1.Size = new System.Drawing.Size(910, 120);
            this.label1.TabIndex = 1;
            this.label1.Text = "||KOM-MICS 異常検知AIへようこそ||";
            this.label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // panel5
            // 
            this.panel5.Dock = System.Windows.Forms.DockStyle.Top;
            this.panel5.Location = new System.Drawing.Point(0, 0);
            this.panel5.Name = "panel5";
            this.panel5.Size = new System.Drawing.Size(910, 10);
            this.panel5.TabIndex = 9;
            // 
            // StartPage
            // 
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None;
            this.Name = "StartPage";
            this.Size = new System.Drawing.Size(1131, 600);
            this.pnlMain.ResumeLayout(false);
            this.linerPanel1.ResumeLayout(false);
            this.linerPanel1.PerformLayout();
            this.panel1.ResumeLayout(false);
            this.linerPanel3.ResumeLayout(false);
            this.linerPanel2.ResumeLayout(false);
            this.ResumeLayout(false);
        }

        private Ralvero.Common.UI.LinerPanel linerPanel1;
        private System.Windows.Forms.Panel panel1;
        private System.Windows.Forms.Panel panel2;
        private System.Windows.Forms.Label label1;
        private System.Windows.Forms.Panel panel4;
        private System.Windows.Forms.Panel panel5;
        private Ralvero.Common.UI.LinerPanel linerPanel2;
        private Ralvero.VALVARIO.KMLib.Controls.KmButton btnOldResult;
        private System.Windows.Forms.Panel panel3;
        private Ralvero.VALVARIO.KMLib.Controls.KmButton btnCsv;
        private System.Windows.Forms.Panel panel6;
        private Ralvero.VALVARIO.KMLib.Controls.KmButton btnProcess;
        private System.Windows.Forms.Label label2;
        private Ralvero.VALVARIO.KMLib.Controls.KmButton btnTestOnly;
        private System.Windows.Forms.Panel panel7;
        private Ralvero.Common.UI.LinerPanel linerPanel3;
        private System.Windows.Forms.Panel panel8;
        private Ralvero.VALVARIO.KMLib.Controls.KmButton btnMachineDiagnosis;
        private System.Windows.Forms.Panel panel9;
        private System.Windows.Forms.Panel panel10;
        private Ralvero.VALVARIO.KMLib.Controls.KmButton btnHighSampling;
        private System.Windows.Forms.Panel panel11;
    }
}
