namespace Ralvero.VALVARIO.AbnormalDetectionAiPlugin.Results
{
    partial class EvaluationValueForm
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

        #region Windows Form Designer generated code

        private void InitializeComponent()
        {
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(EvaluationValueForm));
            System.Windows.Forms.DataGridViewCellStyle dataGridViewCellStyle1 = new System.Windows.Forms.DataGridViewCellStyle();
            Ralvero.Common.UI.DataGridViewMouseOverCellStyle dataGridViewMouseOverCellStyle1 = new Ralvero.Common.UI.DataGridViewMouseOverCellStyle();
            Ralvero.Common.UI.DataGridViewSortOption dataGridViewSortOption1 = new Ralvero.Common.UI.DataGridViewSortOption();
            this.btnOk = new Ralvero.VALVARIO.KMLib.Controls.KmButton();
            this.linerPanel1 = new Ralvero.Common.UI.LinerPanel();
            this.linerPanel2 = new Ralvero.Common.UI.LinerPanel();
            this.grid = new Ralvero.VALVARIO.KMLib.Controls.KmDataGridView();
            this.clmName = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.clmOrgValue = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.clmCurrentValue = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.clmChangeRate = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.pnlMenu.SuspendLayout();
            this.pnlMain.SuspendLayout();
            this.linerPanel1.SuspendLayout();
            this.linerPanel2.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.grid)).BeginInit();
            this.SuspendLayout();
            // 
            // pnlMenu
            // 
            this.pnlMenu.Controls.Add(this.linerPanel1);
            this.pnlMenu.Size = new System.Drawing.Size(764, 40);
            // 
            // pnlMain
            // 
            this.pnlMain.Controls.Add(this.linerPanel2);
            this.pnlMain.Size = new System.Drawing.Size(764, 313);
            // 
            // btnOk
            // 
            this.btnOk.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("btnOk.BackgroundImage")));
            this.btnOk.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch;
            this.btnOk.BackgroundSize = 0;
            this.btnOk.DisabledImage = null;
            this.btnOk.EnabledImage = null;
            this.btnOk.FillColor = System.Drawing.Color.Transparent;
            this.btnOk.FillColor2 = System.Drawing.Color.Transparent;
            this.linerPanel1.SetHorizontalDock(this.btnOk, Ralvero.Common.UI.LinerPanelHorizontalDock.Center);
            this.btnOk.Image = ((System.Drawing.Image)(resources.GetObject("btnOk.Image")));
            this.btnOk.ImageAlign = System.Drawing.ContentAlignment.MiddleRight;
            this.btnOk.Location = new System.Drawing.Point(300, 0);
            this.btnOk.Name = "btnOk";
            this.btnOk.Size = new System.Drawing.Size(160, 36);
            this.btnOk.Style = Ralvero.Common.UI.ButtonStyle.Normal;
            this.btnOk.TabIndex = 4;
            this.btnOk.Text = "OK";
            this.btnOk.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText;
            this.btnOk.UseVisualStyleBackColor = true;
            this.linerPanel1.SetVerticalDock(this.btnOk, Ralvero.Common.UI.LinerPanelVerticalDock.Fill);
            this.btnOk.Click += new System.EventHandler(this.btnOk_Click);
            // 
            // linerPanel1
            // 
            this.linerPanel1.Controls.Add(this.btnOk);
            this.linerPanel1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.linerPanel1.Header.FontSize = 0F;
            this.linerPanel1.Header.ForeColor = System.Drawing.SystemColors.ControlText;
            this.linerPanel1.Header.Padding = new System.Windows.Forms.Padding(0, 0, 4, 0);
            this.linerPanel1.Header.Text = "";
            this.linerPanel1.Header.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.linerPanel1.Header.Visible = false;
            this.linerPanel1.Header.Width = 150;
            this.linerPanel1.Location = new System.Drawing.Point(2, 2);
            this.linerPanel1.Name = "linerPanel1";
            this.linerPanel1.Size = new System.Drawing.Size(760, 36);
            this.linerPanel1.TabIndex = 5;
            this.linerPanel1.UnderlineColor = System.Drawing.SystemColors.ControlDark;
            this.linerPanel1.UnderlineVisible = false;
            // 
            // linerPanel2
            // 
            this.linerPanel2.Controls.Add(this.grid);
            this.linerPanel2.Dock = System.Windows.Forms.DockStyle.Fill;
            this.linerPanel2.Header.FontSize = 0F;
            this.linerPanel2.Header.ForeColor = System.Drawing.SystemColors.ControlText;
            this.linerPanel2.Header.Padding = new System.Windows.Forms.Padding(0, 0, 4, 0);
            this.linerPanel2.Header.Text = "";
            this.linerPanel2.Header.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.linerPanel2.Header.Visible = false;
            this.linerPanel2.Header.Width = 150;
            this.linerPanel2.Location = new System.Drawing.Point(0, 0);
            this.linerPanel2.Name = "linerPanel2";
            this.linerPanel2.Size = new System.Drawing.Size(764, 313);
            this.linerPanel2.TabIndex = 0;
            this.linerPanel2.UnderlineColor = System.Drawing.SystemColors.ControlDark;
            this.linerPanel2.UnderlineVisible = false;
            // 
            // grid
            // 
            this.grid.AllowUserToAddRows = false;
            this.grid.AllowUserToDeleteRows = false;
            this.grid.AllowUserToResizeColumns = false;
            this.grid.AllowUserToResizeRows = false;
            this.grid.BorderColor = System.Drawing.SystemColors.ControlDarkDark;
            this.grid.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableWithoutHeaderText;
            this.grid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize;
            this.grid.Columns.AddRange(new System.Windows.Forms.DataGridViewColumn[] {
            this.clmName,
            this.clmOrgValue,
            this.clmCurrentValue,
            this.clmChangeRate});
            dataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft;
            dataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Window;
            dataGridViewCellStyle1.Font = new System.Drawing.Font("MS UI Gothic", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            dataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.ControlText;
            dataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Window;
            dataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.ControlText;
            dataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.False;
            this.grid.DefaultCellStyle = dataGridViewCellStyle1;
            this.grid.DoubleBuffered = true;
            this.grid.HideSelection = false;
            this.linerPanel2.SetHorizontalDock(this.grid, Ralvero.Common.UI.LinerPanelHorizontalDock.Center);
            this.grid.Location = new System.Drawing.Point(32, 25);
            dataGridViewMouseOverCellStyle1.BackColor = System.Drawing.Color.Empty;
            dataGridViewMouseOverCellStyle1.ColumnFrozenIgnore = false;
            dataGridViewMouseOverCellStyle1.ForeColor = System.Drawing.Color.Empty;
            dataGridViewMouseOverCellStyle1.RowFrozenIgnore = false;
            dataGridViewMouseOverCellStyle1.SelectionBackColor = System.Drawing.Color.Empty;
            dataGridViewMouseOverCellStyle1.SelectionForeColor = System.Drawing.Color.Empty;
            dataGridViewMouseOverCellStyle1.Target = Ralvero.Common.UI.DataGridViewMouseOverCellStyleTarget.None;
            this.grid.MouseOverCellStyle = dataGridViewMouseOverCellStyle1;
            this.grid.Name = "grid";
            this.grid.ReadOnlyCellSkip = false;
            this.grid.RowHeadersVisible = false;
            this.grid.RowTemplate.Height = 30;
            this.grid.ScrollBars = System.Windows.Forms.ScrollBars.None;
            this.grid.ShowCellErrors = false;
            this.grid.ShowCellToolTips = false;
            this.grid.ShowEditingIcon = false;
            this.grid.ShowRowErrors = false;
            this.grid.Size = new System.Drawing.Size(700, 262);
            dataGridViewSortOption1.ValueEmptyIsLast = false;
            this.grid.SortOption = dataGridViewSortOption1;
            this.grid.TabIndex = 0;
            this.grid.UseEditMenu = false;
            this.linerPanel2.SetVerticalDock(this.grid, Ralvero.Common.UI.LinerPanelVerticalDock.Center);
            this.grid.VisualStyle = Ralvero.VALVARIO.KMLib.Controls.DataGridViewVisualStyle.Simple;
            // 
            // clmName
            // 
            this.clmName.HeaderText = "||項目||";
            this.clmName.Name = "clmName";
            this.clmName.ReadOnly = true;
            this.clmName.Resizable = System.Windows.Forms.DataGridViewTriState.False;
            this.clmName.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable;
            this.clmName.Width = 160;
            // 
            // clmOrgValue
            // 
            this.clmOrgValue.HeaderText = "||再作成元||";
            this.clmOrgValue.Name = "clmOrgValue";
            this.clmOrgValue.ReadOnly = true;
            this.clmOrgValue.Resizable = System.Windows.Forms.DataGridViewTriState.False;
            this.clmOrgValue.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable;
            this.clmOrgValue.Width = 160;
            // 
            // clmCurrentValue
            // 
            this.clmCurrentValue.HeaderText = "";
            this.clmCurrentValue.Name = "clmCurrentValue";
            this.clmCurrentValue.ReadOnly = true;
            this.clmCurrentValue.Resizable = System.Windows.Forms.DataGridViewTriState.False;
            this.clmCurrentValue.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable;
            this.clmCurrentValue.Width = 160;
            // 
            // clmChangeRate
            // 
            this.clmChangeRate.HeaderText = "||変化率[%]||";
            this.clmChangeRate.Name = "clmChangeRate";
            this.clmChangeRate.ReadOnly = true;
            this.clmChangeRate.Resizable = System.Windows.Forms.DataGridViewTriState.False;
            this.clmChangeRate.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable;
            this.clmChangeRate.Width = 160;
            // 
            // EvaluationValueForm
            // 
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None;
            this.ClientSize = new System.Drawing.Size(764, 361);
            this.Name = "EvaluationValueForm";
            this.Text = "||評価値表示||";
            this.Load += new System.EventHandler(this.EvaluationValueForm_Load);
            this.pnlMenu.ResumeLayout(false);
            this.pnlMain.ResumeLayout(false);
            this.linerPanel1.ResumeLayout(false);
            this.linerPanel2.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.grid)).EndInit();
            this.ResumeLayout(false);
        }

        #endregion

        private Ralvero.VALVARIO.KMLib.Controls.KmButton btnOk;
        private Ralvero.Common.UI.LinerPanel linerPanel1;
        private Ralvero.Common.UI.LinerPanel linerPanel2;
        private Ralvero.VALVARIO.KMLib.Controls.KmDataGridView grid;
        private System.Windows.Forms.DataGridViewTextBoxColumn clmName;
        private System.Windows.Forms.DataGridViewTextBoxColumn clmOrgValue;
        private System.Windows.Forms.DataGridViewTextBoxColumn clmCurrentValue;
        private System.Windows.Forms.DataGridViewTextBoxColumn clmChangeRate;
    }
}
