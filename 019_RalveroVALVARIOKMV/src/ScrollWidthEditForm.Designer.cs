namespace Ralvero.VALVARIO.KMV;

partial class ScrollWidthEditForm
{
    /// <summary> 
    /// 必要なデザイナー変数です。
    /// </summary>
    private System.ComponentModel.IContainer components = null;

    /// <summary> 
    /// 使用中のリソースをすべてクリーンアップします。
    /// </summary>
    /// <param name="disposing">マネージ リソースが破棄される場合 true、破棄されない場合は false です。</param>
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
		System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(ScrollWidthEditForm));
		this.btnOk = new global::Ralvero.VALVARIO.KMLib.Controls.KmButton();
		this.btnCancel = new global::Ralvero.VALVARIO.KMLib.Controls.KmButton();
		this.trackBar = new global::Ralvero.Common.UI.MultiTrackBar();
		this.lblValue = new System.Windows.Forms.Label();
		this.pnlMenu.SuspendLayout();
		this.pnlMain.SuspendLayout();
		this.SuspendLayout();
		// 
		// pnlMenu
		// 
		this.pnlMenu.Controls.Add(this.btnOk);
		this.pnlMenu.Controls.Add(this.btnCancel);
		this.pnlMenu.Location = new System.Drawing.Point(0, 121);
		this.pnlMenu.Size = new System.Drawing.Size(384, 40);
		// 
		// pnlMain
		// 
		this.pnlMain.Controls.Add(this.trackBar);
		this.pnlMain.Controls.Add(this.lblValue);
		this.pnlMain.Padding = new System.Windows.Forms.Padding(40);
		this.pnlMain.Size = new System.Drawing.Size(384, 113);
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
		this.btnOk.Location = new System.Drawing.Point(82, 2);
		this.btnOk.Name = "btnOk";
		this.btnOk.Size = new System.Drawing.Size(150, 36);
		this.btnOk.Style = Ralvero.Common.UI.ButtonStyle.White;
		this.btnOk.TabIndex = 3;
		this.btnOk.Text = "OK";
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
		this.btnCancel.Location = new System.Drawing.Point(232, 2);
		this.btnCancel.Name = "btnCancel";
		this.btnCancel.Size = new System.Drawing.Size(150, 36);
		this.btnCancel.Style = Ralvero.Common.UI.ButtonStyle.White;
		this.btnCancel.TabIndex = 4;
		this.btnCancel.Text = "||キャンセル||";
		this.btnCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText;
		this.btnCancel.UseVisualStyleBackColor = true;
		this.btnCancel.Click += new System.EventHandler(this.btnCancel_Click);
		// 
		// trackBar
		// 
		this.trackBar.Dock = System.Windows.Forms.DockStyle.Fill;
		this.trackBar.ItemCount = 1;
		this.trackBar.Location = new System.Drawing.Point(40, 40);
		this.trackBar.Maximum = 3D;
		this.trackBar.Minimum = 1D;
		this.trackBar.Name = "trackBar";
		this.trackBar.Size = new System.Drawing.Size(259, 33);
		this.trackBar.Step = 0.5D;
		this.trackBar.TabIndex = 0;
		this.trackBar.Scroll += new System.EventHandler<Ralvero.Common.UI.TrackBarScrollEventArgs>(this.trackBar_Scroll);
		// 
		// lblValue
		// 
		this.lblValue.Dock = System.Windows.Forms.DockStyle.Right;
		this.lblValue.Location = new System.Drawing.Point(299, 40);
		this.lblValue.Name = "lblValue";
		this.lblValue.Size = new System.Drawing.Size(45, 33);
		this.lblValue.TabIndex = 1;
		this.lblValue.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
		// 
		// ScrollWidthEditForm
		// 
		this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None;
		this.ClientSize = new System.Drawing.Size(384, 161);
		this.Name = "ScrollWidthEditForm";
		this.Text = "||スクロールバーの幅||";
		this.Load += new System.EventHandler(this.ScrollWidthEditForm_Load);
		this.pnlMenu.ResumeLayout(false);
		this.pnlMain.ResumeLayout(false);
		this.ResumeLayout(false);

    }

    #endregion

    private global::Ralvero.VALVARIO.KMLib.Controls.KmButton btnOk;
    private global::Ralvero.VALVARIO.KMLib.Controls.KmButton btnCancel;
	private Common.UI.MultiTrackBar trackBar;
	private System.Windows.Forms.Label lblValue;
}
