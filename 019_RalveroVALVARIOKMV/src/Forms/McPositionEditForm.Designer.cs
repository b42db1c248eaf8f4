namespace Ralvero.VALVARIO.KMV.Forms
{
    partial class McPositionEditForm
    {
        /// <summary>
        /// 必要なデザイナー変数です。
        /// </summary>
        private System.ComponentModel.IContainer components = null;

        /// <summary>
        /// 使用中のリソースをすべてクリーンアップします。
        /// </summary>
        /// <param name="disposing">マネージド リソースを破棄する場合は true を指定します。</param>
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
        /// デザイナー サポートに必要なメソッドです。
        /// このメソッドの内容をコード エディターで変更しないでください。
        /// </summary>
        private void InitializeComponent()
        {
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(McPositionEditForm));
            this.btnCancel = new Ralvero.VALVARIO.KMLib.Controls.KmButton();
            this.mcPositionEditConfigCtrl1 = new Ralvero.VALVARIO.KMV.Controls.McPositionEditConfigCtrl();
            this.pnlMenu.SuspendLayout();
            this.pnlMain.SuspendLayout();
            this.SuspendLayout();
            // 
            // pnlMenu
            // 
            this.pnlMenu.Controls.Add(this.btnCancel);
            this.pnlMenu.Location = new System.Drawing.Point(0, 664);
            this.pnlMenu.Size = new System.Drawing.Size(975, 40);
            // 
            // pnlMain
            // 
            this.pnlMain.Controls.Add(this.mcPositionEditConfigCtrl1);
            this.pnlMain.Size = new System.Drawing.Size(975, 656);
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
            this.btnCancel.Image = Ralvero.VALVARIO.KMV.Properties.Resources.Cancel15;
            this.btnCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleRight;
            this.btnCancel.Location = new System.Drawing.Point(823, 2);
            this.btnCancel.Name = "btnCancel";
            this.btnCancel.Padding = new System.Windows.Forms.Padding(3);
            this.btnCancel.Size = new System.Drawing.Size(150, 36);
            this.btnCancel.Style = Ralvero.Common.UI.ButtonStyle.Brush30_10_10;
            this.btnCancel.TabIndex = 1;
            this.btnCancel.Text = "||閉じる||";
            this.btnCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText;
            this.btnCancel.UseVisualStyleBackColor = true;
            this.btnCancel.Click += new System.EventHandler(this.btnCancel_Click);
            // 
            // mcPositionEditConfigCtrl1
            // 
            this.mcPositionEditConfigCtrl1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.mcPositionEditConfigCtrl1.Location = new System.Drawing.Point(0, 0);
            this.mcPositionEditConfigCtrl1.Margin = new System.Windows.Forms.Padding(3, 4, 3, 4);
            this.mcPositionEditConfigCtrl1.Name = "mcPositionEditConfigCtrl1";
            this.mcPositionEditConfigCtrl1.Size = new System.Drawing.Size(975, 656);
            this.mcPositionEditConfigCtrl1.TabIndex = 0;
            // 
            // McPositionEditForm
            // 
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None;
            this.ClientSize = new System.Drawing.Size(975, 704);
            this.ControlBox = true;
            this.DoubleBuffered = true;
            this.MaximizeBox = true;
            this.Name = "McPositionEditForm";
            this.ShowIcon = false;
            this.Text = "||設備座標位置編集||";
            this.Load += new System.EventHandler(this.McPositionEditForm_Load);
            this.pnlMenu.ResumeLayout(false);
            this.pnlMain.ResumeLayout(false);
            this.ResumeLayout(false);

        }

        private Controls.McPositionEditConfigCtrl mcPositionEditConfigCtrl1;
        private KMLib.Controls.KmButton btnCancel;
        #endregion
    }
}
