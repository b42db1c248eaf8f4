namespace Ralvero.VALVARIO.HighSpeedSamplingPlugin.Edit.PathSelectPage
{
    partial class ErrInfoFrm
    {
        /// <summary>
        /// Required designer variable.
        /// </summary>
        private System.ComponentModel.IContainer components = null;

        /// <summary>
        /// Clean up any resources being used.
        /// </summary>
        protected override void Dispose(bool disposing)
        {
            if (disposing && (this.components != null))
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
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(ErrInfoFrm));
            this.lpErrorButtons = new Ralvero.Common.UI.LinerPanel();
            this.btnClose = new KMLib.Controls.KmButton();
            this.lblErrorTitle = new System.Windows.Forms.Label();
            this.txtMsg = new System.Windows.Forms.RichTextBox();
            this.pnlWarning = new Ralvero.Common.UI.LinerPanel();
            this.btnNext = new KMLib.Controls.KmButton();
            this.panel1 = new System.Windows.Forms.Panel();
            this.btnCancel = new KMLib.Controls.KmButton();
            this.lblWarning = new System.Windows.Forms.Label();
            this.pnlMenu.SuspendLayout();
            this.pnlMain.SuspendLayout();
            this.lpErrorButtons.SuspendLayout();
            this.pnlWarning.SuspendLayout();
            this.SuspendLayout();
            // 
            // pnlMenu
            // 
            this.pnlMenu.Controls.Add(this.pnlWarning);
            this.pnlMenu.Controls.Add(this.lpErrorButtons);
            this.pnlMenu.Location = new System.Drawing.Point(0, 521);
            this.pnlMenu.Size = new System.Drawing.Size(884, 40);
            // 
            // pnlMain
            // 
            this.pnlMain.Controls.Add(this.txtMsg);
            this.pnlMain.Controls.Add(this.lblWarning);
            this.pnlMain.Controls.Add(this.lblErrorTitle);
            this.pnlMain.Size = new System.Drawing.Size(884, 513);
            // 
            // lpErrorButtons
            // 
            this.lpErrorButtons.Controls.Add(this.btnClose);
            this.lpErrorButtons.Dock = System.Windows.Forms.DockStyle.Right;
            this.lpErrorButtons.Header.FontSize = 0F;
            this.lpErrorButtons.Header.ForeColor = System.Drawing.SystemColors.ControlText;
            this.lpErrorButtons.Header.Padding = new System.Windows.Forms.Padding(0, 0, 4, 0);
            this.lpErrorButtons.Header.Text = "";
            this.lpErrorButtons.Header.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.lpErrorButtons.Header.Visible = false;
            this.lpErrorButtons.Header.Width = 150;
            this.lpErrorButtons.Location = new System.Drawing.Point(665, 2);
            this.lpErrorButtons.Name = "lpErrorButtons";
            this.lpErrorButtons.Size = new System.Drawing.Size(217, 36);
            this.lpErrorButtons.TabIndex = 0;
            this.lpErrorButtons.UnderlineColor = System.Drawing.SystemColors.ControlDark;
            this.lpErrorButtons.UnderlineVisible = false;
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
            this.lpErrorButtons.SetHorizontalDock(this.btnClose, Ralvero.Common.UI.LinerPanelHorizontalDock.Full);
            this.btnClose.Location = new System.Drawing.Point(89, 0);
            this.btnClose.Name = "btnClose";
            this.btnClose.Size = new System.Drawing.Size(128, 36);
            this.btnClose.Style = Ralvero.Common.UI.ButtonStyle.Text22;
            this.btnClose.TabIndex = 0;
            this.btnClose.Text = "||閉じる||";
            this.btnClose.UseVisualStyleBackColor = true;
            this.lpErrorButtons.SetVerticalDock(this.btnClose, Ralvero.Common.UI.LinerPanelVerticalDock.Bottom);
            this.btnClose.Click += new System.EventHandler(this.btnClose_Click);
            // 
            // lblErrorTitle
            // 
            this.lblErrorTitle.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(255)))), ((int)(((byte)(255)))), ((int)(((byte)(128)))));
            this.lblErrorTitle.Dock = System.Windows.Forms.DockStyle.Top;
            this.lblErrorTitle.Font = new System.Drawing.Font("MS UI Gothic", 14.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.lblErrorTitle.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.lblErrorTitle.Location = new System.Drawing.Point(0, 0);
            this.lblErrorTitle.Name = "lblErrorTitle";
            this.lblErrorTitle.Size = new System.Drawing.Size(884, 50);
            this.lblErrorTitle.TabIndex = 0;
            this.lblErrorTitle.Text = "||測定対象のプログラムに以下の問題があります、確認し修正を行ってください。||";
            this.lblErrorTitle.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // txtMsg
            // 
            this.txtMsg.BorderStyle = System.Windows.Forms.BorderStyle.None;
            this.txtMsg.Dock = System.Windows.Forms.DockStyle.Fill;
            this.txtMsg.Font = new System.Drawing.Font("MS UI Gothic", 14.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.txtMsg.Location = new System.Drawing.Point(0, 100);
            this.txtMsg.Name = "txtMsg";
            this.txtMsg.ReadOnly = true;
            this.txtMsg.Size = new System.Drawing.Size(884, 413);
            this.txtMsg.TabIndex = 1;
            this.txtMsg.Text = "";
            // 
            // pnlWarning
            // 
            this.pnlWarning.Controls.Add(this.btnNext);
            this.pnlWarning.Controls.Add(this.panel1);
            this.pnlWarning.Controls.Add(this.btnCancel);
            this.pnlWarning.Dock = System.Windows.Forms.DockStyle.Right;
            this.pnlWarning.Header.FontSize = 0F;
            this.pnlWarning.Header.ForeColor = System.Drawing.SystemColors.ControlText;
            this.pnlWarning.Header.Padding = new System.Windows.Forms.Padding(0, 0, 4, 0);
            this.pnlWarning.Header.Text = "";
            this.pnlWarning.Header.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.pnlWarning.Header.Visible = false;
            this.pnlWarning.Header.Width = 150;
            this.pnlWarning.Location = new System.Drawing.Point(319, 2);
            this.pnlWarning.Name = "pnlWarning";
            this.pnlWarning.Size = new System.Drawing.Size(346, 36);
            this.pnlWarning.TabIndex = 1;
            this.pnlWarning.UnderlineColor = System.Drawing.SystemColors.ControlDark;
            this.pnlWarning.UnderlineVisible = false;
            // 
            // btnNext
            // 
            this.btnNext.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("btnNext.BackgroundImage")));
            this.btnNext.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch;
            this.btnNext.BackgroundSize = 0;
            this.btnNext.DisabledImage = null;
            this.btnNext.EnabledImage = null;
            this.btnNext.FillColor = System.Drawing.Color.Transparent;
            this.btnNext.FillColor2 = System.Drawing.Color.Transparent;
            this.pnlWarning.SetHorizontalDock(this.btnNext, Ralvero.Common.UI.LinerPanelHorizontalDock.Full);
            this.btnNext.Location = new System.Drawing.Point(80, 0);
            this.btnNext.Name = "btnNext";
            this.btnNext.Size = new System.Drawing.Size(128, 36);
            this.btnNext.Style = Ralvero.Common.UI.ButtonStyle.Text22;
            this.btnNext.TabIndex = 2;
            this.btnNext.Text = "||続行||";
            this.btnNext.UseVisualStyleBackColor = true;
            this.pnlWarning.SetVerticalDock(this.btnNext, Ralvero.Common.UI.LinerPanelVerticalDock.Bottom);
            this.btnNext.Click += new System.EventHandler(this.btnNext_Click);
            // 
            // panel1
            // 
            this.pnlWarning.SetHorizontalDock(this.panel1, Ralvero.Common.UI.LinerPanelHorizontalDock.Full);
            this.panel1.Location = new System.Drawing.Point(208, 0);
            this.panel1.Name = "panel1";
            this.panel1.Size = new System.Drawing.Size(10, 36);
            this.panel1.TabIndex = 1;
            this.pnlWarning.SetVerticalDock(this.panel1, Ralvero.Common.UI.LinerPanelVerticalDock.Bottom);
            // 
            // btnCancel
            // 
            this.btnCancel.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("btnCancel.BackgroundImage")));
            this.btnCancel.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch;
            this.btnCancel.BackgroundSize = 0;
            this.btnCancel.DisabledImage = null;
            this.btnCancel.EnabledImage = null;
            this.btnCancel.FillColor = System.Drawing.Color.Transparent;
            this.btnCancel.FillColor2 = System.Drawing.Color.Transparent;
            this.pnlWarning.SetHorizontalDock(this.btnCancel, Ralvero.Common.UI.LinerPanelHorizontalDock.Full);
            this.btnCancel.Location = new System.Drawing.Point(218, 0);
            this.btnCancel.Name = "btnCancel";
            this.btnCancel.Size = new System.Drawing.Size(128, 36);
            this.btnCancel.Style = Ralvero.Common.UI.ButtonStyle.Text22;
            this.btnCancel.TabIndex = 0;
            this.btnCancel.Text = "||キャンセル||";
            this.btnCancel.UseVisualStyleBackColor = true;
            this.pnlWarning.SetVerticalDock(this.btnCancel, Ralvero.Common.UI.LinerPanelVerticalDock.Bottom);
            this.btnCancel.Click += new System.EventHandler(this.btnCancel_Click);
            // 
            // lblWarning
            // 
            this.lblWarning.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(255)))), ((int)(((byte)(255)))), ((int)(((byte)(128)))));
            this.lblWarning.Dock = System.Windows.Forms.DockStyle.Top;
            this.lblWarning.Font = new System.Drawing.Font("MS UI Gothic", 14.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.lblWarning.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.lblWarning.Location = new System.Drawing.Point(0, 50);
            this.lblWarning.Name = "lblWarning";
            this.lblWarning.Size = new System.Drawing.Size(884, 50);
            this.lblWarning.TabIndex = 2;
            this.lblWarning.Text = "||測定対象のプログラムで注意点があります、確認を行い続行かキャンセルを選択してください||";
            this.lblWarning.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // ErrInfoFrm
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(9F, 16F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(884, 561);
            this.Name = "ErrInfoFrm";
            this.Text = "||エラー一覧||";
            this.Load += new System.EventHandler(this.ErrInfoFrm_Load);
            this.pnlMenu.ResumeLayout(false);
            this.pnlMain.ResumeLayout(false);
            this.lpErrorButtons.ResumeLayout(false);
            this.pnlWarning.ResumeLayout(false);
            this.ResumeLayout(false);

        }

        #endregion

        private Ralvero.Common.UI.LinerPanel lpErrorButtons;
        private KMLib.Controls.KmButton btnClose;
        private System.Windows.Forms.RichTextBox txtMsg;
        private System.Windows.Forms.Label lblErrorTitle;
        private Ralvero.Common.UI.LinerPanel pnlWarning;
        private System.Windows.Forms.Panel panel1;
        private KMLib.Controls.KmButton btnCancel;
        private System.Windows.Forms.Label lblWarning;
        private KMLib.Controls.KmButton btnNext;
    }
}
