namespace Ralvero.VALVARIO.KMV.Forms
{
    partial class ToolsViewForm
    {
        /// <summary>
        /// 必要なデザイナ変数です。
        /// </summary>
        private System.ComponentModel.IContainer components = null;

        private Ralvero.VALVARIO.KMLib.Controls.KmButton btnClose;
        private Ralvero.VALVARIO.KMLib.ToolRelated.ToolsEditor toolsEditor;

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
        /// デザイナー サポートに必要なメソッドです。
        /// このメソッドの内容をコード エディターで変更しないでください。
        /// </summary>
        private void InitializeComponent()
        {
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(ToolsViewForm));
            this.btnClose = new Ralvero.VALVARIO.KMLib.Controls.KmButton();
            this.toolsEditor = new Ralvero.VALVARIO.KMLib.ToolRelated.ToolsEditor();
            this.pnlMenu.SuspendLayout();
            this.pnlMain.SuspendLayout();
            this.SuspendLayout();
            // 
            // pnlMenu
            // 
            this.pnlMenu.Controls.Add(this.btnClose);
            this.pnlMenu.Location = new System.Drawing.Point(0, 641);
            this.pnlMenu.Size = new System.Drawing.Size(1264, 40);
            // 
            // pnlMain
            // 
            this.pnlMain.Controls.Add(this.toolsEditor);
            this.pnlMain.Size = new System.Drawing.Size(1264, 633);
            // 
            // btnClose
            // 
            this.btnClose.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("btnClose.BackgroundImage")));
            this.btnClose.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch;
            this.btnClose.BackgroundSize = 0;
            this.btnClose.DisabledImage = null;
            this.btnClose.Dock = System.Windows.Forms.DockStyle.Right;
            this.btnClose.EnabledImage = null;
            this.btnClose.FillColor = System.Drawing.Color.Transparent;
            this.btnClose.FillColor2 = System.Drawing.Color.Transparent;
            this.btnClose.Image = global::Ralvero.VALVARIO.KMV.Properties.Resources.Cancel15;
            this.btnClose.ImageAlign = System.Drawing.ContentAlignment.MiddleRight;
            this.btnClose.Location = new System.Drawing.Point(1122, 2);
            this.btnClose.Name = "btnClose";
            this.btnClose.Size = new System.Drawing.Size(140, 36);
            this.btnClose.Style = Ralvero.Common.UI.ButtonStyle.Classic;
            this.btnClose.TabIndex = 1;
            this.btnClose.Text = "||閉じる||";
            this.btnClose.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText;
            this.btnClose.UseVisualStyleBackColor = true;
            this.btnClose.Click += new System.EventHandler(this.btnClose_Click);
            // 
            // toolsEditor
            // 
            this.toolsEditor.BeginCellValue = null;
            this.toolsEditor.CurrentTools = null;
            this.toolsEditor.CutDistList = null;
            this.toolsEditor.DgvDistCopyButtonClick = null;
            this.toolsEditor.DgvTypeButtonClick = null;
            this.toolsEditor.Dock = System.Windows.Forms.DockStyle.Fill;
            this.toolsEditor.EnabledUsedTools = false;
            this.toolsEditor.Font = new System.Drawing.Font("MS UI Gothic", 12F);
            this.toolsEditor.HeaderCreated = false;
            this.toolsEditor.IsViewer = false;
            this.toolsEditor.Location = new System.Drawing.Point(0, 0);
            this.toolsEditor.McInfo = null;
            this.toolsEditor.MenuVisible = true;
            this.toolsEditor.Name = "toolsEditor";
            this.toolsEditor.PathChangeEnabled = false;
            this.toolsEditor.PathNo = 0;
            this.toolsEditor.Size = new System.Drawing.Size(1264, 633);
            this.toolsEditor.TabIndex = 8;
            this.toolsEditor.ToolExportDelegate = null;
            this.toolsEditor.ValidateCells = null;
            this.toolsEditor.ViewOnlyMode = true;
            // 
            // ToolsViewForm
            // 
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None;
            this.AutoScroll = true;
            this.ClientSize = new System.Drawing.Size(1264, 681);
            this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
            this.Margin = new System.Windows.Forms.Padding(4);
            this.Name = "ToolsViewForm";
            this.ShowIcon = false;
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
            this.Text = "||工具情報||";
            this.Activated += new System.EventHandler(this.ToolsViewForm_Activated);
            this.FormClosing += new System.Windows.Forms.FormClosingEventHandler(this.ToolsViewForm_FormClosing);
            this.Load += new System.EventHandler(this.ToolsViewForm_Load);
            this.SizeChanged += new System.EventHandler(this.ToolsViewForm_SizeChanged);
            this.pnlMenu.ResumeLayout(false);
            this.pnlMain.ResumeLayout(false);
            this.ResumeLayout(false);

        }

        #endregion
    }
}
