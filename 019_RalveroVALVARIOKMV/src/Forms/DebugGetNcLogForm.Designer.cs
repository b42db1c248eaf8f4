namespace Ralvero.VALVARIO.KMV.Forms {
    partial class DebugGetNcLogForm {
        /// <summary>
        /// 必要なデザイナー変数です。
        /// </summary>
        private System.ComponentModel.IContainer components = null;

        /// <summary>
        /// 使用中のリソースをすべてクリーンアップします。
        /// </summary>
        /// <param name="disposing">マネージド リソースが破棄される場合 true、破棄されない場合は false です。</param>
        protected override void Dispose(bool disposing) {
            if (disposing && (components != null)) {
                components.Dispose();
            }
            base.Dispose(disposing);
        }
        Ralvero.Common.UI.LabelEx labelEx1;
        Ralvero.Common.UI.LabelEx labelEx2;
        Ralvero.Common.UI.LabelEx labelEx3;
        System.Windows.Forms.DateTimePicker dtpEnd;
        System.Windows.Forms.DateTimePicker dtpStart;
        System.Windows.Forms.Label lblSelectedMcCount;
        Ralvero.VALVARIO.KMLib.Controls.KmButton button1;
        Ralvero.VALVARIO.KMLib.Controls.KmButton button2;
        Ralvero.VALVARIO.KMLib.Controls.KmButton btnClose;
        Ralvero.VALVARIO.KMLib.Controls.KmButton btnGetLog;

        #region Windows フォーム デザイナーで生成されたコード

        /// <summary>
        /// デザイナー サポートに必要なメソッドです。このメソッドの内容を
        /// コード エディターで変更しないでください。
        /// </summary>
        private void InitializeComponent() {
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(DebugGetNcLogForm));
            this.labelEx1 = new Ralvero.Common.UI.LabelEx();
            this.labelEx2 = new Ralvero.Common.UI.LabelEx();
            this.labelEx3 = new Ralvero.Common.UI.LabelEx();
            this.dtpEnd = new System.Windows.Forms.DateTimePicker();
            this.dtpStart = new System.Windows.Forms.DateTimePicker();
            this.lblSelectedMcCount = new System.Windows.Forms.Label();
            this.button1 = new Ralvero.VALVARIO.KMLib.Controls.KmButton();
            this.button2 = new Ralvero.VALVARIO.KMLib.Controls.KmButton();
            this.btnClose = new Ralvero.VALVARIO.KMLib.Controls.KmButton();
            this.btnGetLog = new Ralvero.VALVARIO.KMLib.Controls.KmButton();
            this.SuspendLayout();
            // 
            // labelEx1
            // 
            this.labelEx1.AutoSize = true;
            this.labelEx1.ForeColor2 = System.Drawing.Color.Black;
            this.labelEx1.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal;
            this.labelEx1.Location = new System.Drawing.Point(2, 14);
            this.labelEx1.Name = "labelEx1";
            this.labelEx1.ShadowColor = System.Drawing.Color.Transparent;
            this.labelEx1.ShadowOffset = new System.Drawing.Point(4, 4);
            this.labelEx1.Size = new System.Drawing.Size(126, 20);
            this.labelEx1.TabIndex = 0;
            this.labelEx1.Text = "Target Machine";
            this.labelEx1.WordWrap = true;
            // 
            // labelEx2
            // 
            this.labelEx2.AutoSize = true;
            this.labelEx2.ForeColor2 = System.Drawing.Color.Black;
            this.labelEx2.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal;
            this.labelEx2.Location = new System.Drawing.Point(2, 49);
            this.labelEx2.Name = "labelEx2";
            this.labelEx2.ShadowColor = System.Drawing.Color.Transparent;
            this.labelEx2.ShadowOffset = new System.Drawing.Point(4, 4);
            this.labelEx2.Size = new System.Drawing.Size(84, 20);
            this.labelEx2.TabIndex = 1;
            this.labelEx2.Text = "start date";
            this.labelEx2.WordWrap = true;
            // 
            // labelEx3
            // 
            this.labelEx3.AutoSize = true;
            this.labelEx3.ForeColor2 = System.Drawing.Color.Black;
            this.labelEx3.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal;
            this.labelEx3.Location = new System.Drawing.Point(2, 88);
            this.labelEx3.Name = "labelEx3";
            this.labelEx3.ShadowColor = System.Drawing.Color.Transparent;
            this.labelEx3.ShadowOffset = new System.Drawing.Point(4, 4);
            this.labelEx3.Size = new System.Drawing.Size(77, 20);
            this.labelEx3.TabIndex = 2;
            this.labelEx3.Text = "end date";
            this.labelEx3.WordWrap = true;
            // 
            // dtpEnd
            // 
            this.dtpEnd.Location = new System.Drawing.Point(92, 82);
            this.dtpEnd.Name = "dtpEnd";
            this.dtpEnd.Size = new System.Drawing.Size(200, 28);
            this.dtpEnd.TabIndex = 3;
            // 
            // dtpStart
            // 
            this.dtpStart.Location = new System.Drawing.Point(92, 43);
            this.dtpStart.Name = "dtpStart";
            this.dtpStart.Size = new System.Drawing.Size(200, 28);
            this.dtpStart.TabIndex = 4;
            // 
            // lblSelectedMcCount
            // 
            this.lblSelectedMcCount.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            this.lblSelectedMcCount.Location = new System.Drawing.Point(140, 12);
            this.lblSelectedMcCount.Name = "lblSelectedMcCount";
            this.lblSelectedMcCount.Size = new System.Drawing.Size(152, 24);
            this.lblSelectedMcCount.TabIndex = 5;
            this.lblSelectedMcCount.Text = "***";
            this.lblSelectedMcCount.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // button1
            // 
            this.button1.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("button1.BackgroundImage")));
            this.button1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch;
            this.button1.BackgroundSize = 0;
            this.button1.DisabledImage = null;
            this.button1.EnabledImage = null;
            this.button1.FillColor = System.Drawing.Color.Transparent;
            this.button1.FillColor2 = System.Drawing.Color.Transparent;
            this.button1.Location = new System.Drawing.Point(298, 7);
            this.button1.Name = "button1";
            this.button1.Size = new System.Drawing.Size(65, 33);
            this.button1.Style = Ralvero.Common.UI.ButtonStyle.Flat;
            this.button1.TabIndex = 6;
            this.button1.Text = "select";
            this.button1.UseVisualStyleBackColor = true;
            this.button1.Click += new System.EventHandler(this.button1_Click);
            // 
            // button2
            // 
            this.button2.BackgroundSize = 0;
            this.button2.DisabledImage = null;
            this.button2.EnabledImage = null;
            this.button2.FillColor = System.Drawing.Color.Transparent;
            this.button2.FillColor2 = System.Drawing.Color.Transparent;
            this.button2.Location = new System.Drawing.Point(155, 116);
            this.button2.Name = "button2";
            this.button2.Size = new System.Drawing.Size(0, 0);
            this.button2.Style = Ralvero.Common.UI.ButtonStyle.Flat;
            this.button2.TabIndex = 7;
            this.button2.Text = "||取得||";
            this.button2.UseVisualStyleBackColor = true;
            // 
            // btnClose
            // 
            this.btnClose.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("btnClose.BackgroundImage")));
            this.btnClose.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch;
            this.btnClose.BackgroundSize = 0;
            this.btnClose.DisabledImage = null;
            this.btnClose.EnabledImage = null;
            this.btnClose.FillColor = System.Drawing.Color.Transparent;
            this.btnClose.FillColor2 = System.Drawing.Color.Transparent;
            this.btnClose.Location = new System.Drawing.Point(262, 116);
            this.btnClose.Name = "btnClose";
            this.btnClose.Size = new System.Drawing.Size(101, 39);
            this.btnClose.Style = Ralvero.Common.UI.ButtonStyle.Flat;
            this.btnClose.TabIndex = 8;
            this.btnClose.Text = "close";
            this.btnClose.UseVisualStyleBackColor = true;
            this.btnClose.Click += new System.EventHandler(this.btnClose_Click);
            // 
            // btnGetLog
            // 
            this.btnGetLog.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("btnGetLog.BackgroundImage")));
            this.btnGetLog.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch;
            this.btnGetLog.BackgroundSize = 0;
            this.btnGetLog.DisabledImage = null;
            this.btnGetLog.EnabledImage = null;
            this.btnGetLog.FillColor = System.Drawing.Color.Transparent;
            this.btnGetLog.FillColor2 = System.Drawing.Color.Transparent;
            this.btnGetLog.Location = new System.Drawing.Point(155, 116);
            this.btnGetLog.Name = "btnGetLog";
            this.btnGetLog.Size = new System.Drawing.Size(101, 39);
            this.btnGetLog.Style = Ralvero.Common.UI.ButtonStyle.Flat;
            this.btnGetLog.TabIndex = 9;
            this.btnGetLog.Text = "GetLog";
            this.btnGetLog.UseVisualStyleBackColor = true;
            this.btnGetLog.Click += new System.EventHandler(this.btnGetLog_Click);
            // 
            // DebugGetNcLogForm
            // 
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None;
            this.ClientSize = new System.Drawing.Size(375, 167);
            this.Controls.Add(this.btnGetLog);
            this.Controls.Add(this.btnClose);
            this.Controls.Add(this.button2);
            this.Controls.Add(this.button1);
            this.Controls.Add(this.lblSelectedMcCount);
            this.Controls.Add(this.dtpStart);
            this.Controls.Add(this.dtpEnd);
            this.Controls.Add(this.labelEx3);
            this.Controls.Add(this.labelEx2);
            this.Controls.Add(this.labelEx1);
            this.Font = new System.Drawing.Font("Meiryo UI", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.Name = "DebugGetNcLogForm";
            this.Text = "GetLogForm";
            this.Load += new System.EventHandler(this.DebugGetNcLogForm_Load);
            this.ResumeLayout(false);
            this.PerformLayout();

        }

        #endregion
    }
}
