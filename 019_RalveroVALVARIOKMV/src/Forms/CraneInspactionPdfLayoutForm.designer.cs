namespace Ralvero.VALVARIO.KMV.Forms
{
    partial class CraneInspactionPdfLayoutForm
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
            System.Windows.Forms.DataGridViewCellStyle dataGridViewCellStyle1 = new System.Windows.Forms.DataGridViewCellStyle();
            Ralvero.Common.UI.DataGridViewMouseOverCellStyle dataGridViewMouseOverCellStyle1 = new Ralvero.Common.UI.DataGridViewMouseOverCellStyle();
            Ralvero.Common.UI.DataGridViewSortOption dataGridViewSortOption1 = new Ralvero.Common.UI.DataGridViewSortOption();
            System.Windows.Forms.DataGridViewCellStyle dataGridViewCellStyle2 = new System.Windows.Forms.DataGridViewCellStyle();
            System.Windows.Forms.DataGridViewCellStyle dataGridViewCellStyle3 = new System.Windows.Forms.DataGridViewCellStyle();
            System.Windows.Forms.DataGridViewCellStyle dataGridViewCellStyle4 = new System.Windows.Forms.DataGridViewCellStyle();
            System.Windows.Forms.DataGridViewCellStyle dataGridViewCellStyle5 = new System.Windows.Forms.DataGridViewCellStyle();
            System.Windows.Forms.DataGridViewCellStyle dataGridViewCellStyle6 = new System.Windows.Forms.DataGridViewCellStyle();
            System.Windows.Forms.DataGridViewCellStyle dataGridViewCellStyle7 = new System.Windows.Forms.DataGridViewCellStyle();
            Ralvero.Common.UI.DataGridViewMouseOverCellStyle dataGridViewMouseOverCellStyle2 = new Ralvero.Common.UI.DataGridViewMouseOverCellStyle();
            Ralvero.Common.UI.DataGridViewSortOption dataGridViewSortOption2 = new Ralvero.Common.UI.DataGridViewSortOption();
            this.dgvBody = new Ralvero.Common.UI.DataGridViewEx();
            this.clmClass1 = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.clmClass2 = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.clmSummary = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.clmJudgeMethod = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.clmJudge = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.clmDefect = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.clmAction = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.clmPerson = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.clmScheduledDate = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.clmCompletedDate = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.dgvHead = new Ralvero.Common.UI.DataGridViewEx();
            this.clmHead1 = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.clmHead2 = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.clmHead3 = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.clmHead4 = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.clmHead5 = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.clmHead6 = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.clmHead7 = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.pnlSpace = new System.Windows.Forms.Panel();
            this.pnlBase.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.dgvBody)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.dgvHead)).BeginInit();
            this.SuspendLayout();
            // 
            // pnlBase
            // 
            this.pnlBase.Controls.Add(this.dgvBody);
            this.pnlBase.Controls.Add(this.pnlSpace);
            this.pnlBase.Controls.Add(this.dgvHead);
            this.pnlBase.Location = new System.Drawing.Point(1, 1);
            this.pnlBase.Padding = new System.Windows.Forms.Padding(20);
            this.pnlBase.Size = new System.Drawing.Size(598, 846);
            // 
            // dgvBody
            // 
            this.dgvBody.AllowUserToDeleteRows = false;
            this.dgvBody.AllowUserToResizeColumns = false;
            this.dgvBody.AllowUserToResizeRows = false;
            this.dgvBody.BackgroundColor = System.Drawing.Color.White;
            this.dgvBody.BorderColor = System.Drawing.Color.Black;
            this.dgvBody.BorderStyle = System.Windows.Forms.BorderStyle.None;
            this.dgvBody.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableWithoutHeaderText;
            this.dgvBody.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize;
            this.dgvBody.ColumnHeadersVisible = false;
            this.dgvBody.Columns.AddRange(new System.Windows.Forms.DataGridViewColumn[] {
            this.clmClass1,
            this.clmClass2,
            this.clmSummary,
            this.clmJudgeMethod,
            this.clmJudge,
            this.clmDefect,
            this.clmAction,
            this.clmPerson,
            this.clmScheduledDate,
            this.clmCompletedDate});
            dataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft;
            dataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Window;
            dataGridViewCellStyle1.Font = new System.Drawing.Font("MS UI Gothic", 9F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            dataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.ControlText;
            dataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Window;
            dataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.ControlText;
            dataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.False;
            this.dgvBody.DefaultCellStyle = dataGridViewCellStyle1;
            this.dgvBody.Dock = System.Windows.Forms.DockStyle.Fill;
            this.dgvBody.DoubleBuffered = true;
            this.dgvBody.EnableHeadersVisualStyles = false;
            this.dgvBody.GridColor = System.Drawing.Color.Black;
            this.dgvBody.HideSelection = false;
            this.dgvBody.Location = new System.Drawing.Point(20, 82);
            this.dgvBody.Margin = new System.Windows.Forms.Padding(0);
            dataGridViewMouseOverCellStyle1.BackColor = System.Drawing.Color.Empty;
            dataGridViewMouseOverCellStyle1.ColumnFrozenIgnore = false;
            dataGridViewMouseOverCellStyle1.ForeColor = System.Drawing.Color.Empty;
            dataGridViewMouseOverCellStyle1.RowFrozenIgnore = false;
            dataGridViewMouseOverCellStyle1.SelectionBackColor = System.Drawing.Color.Empty;
            dataGridViewMouseOverCellStyle1.SelectionForeColor = System.Drawing.Color.Empty;
            dataGridViewMouseOverCellStyle1.Target = Ralvero.Common.UI.DataGridViewMouseOverCellStyleTarget.None;
            this.dgvBody.MouseOverCellStyle = dataGridViewMouseOverCellStyle1;
            this.dgvBody.Name = "dgvBody";
            this.dgvBody.ReadOnlyCellSkip = false;
            this.dgvBody.RowHeadersVisible = false;
            this.dgvBody.RowTemplate.Height = 21;
            this.dgvBody.ScrollBars = System.Windows.Forms.ScrollBars.None;
            this.dgvBody.Size = new System.Drawing.Size(558, 744);
            dataGridViewSortOption1.ValueEmptyIsLast = false;
            this.dgvBody.SortOption = dataGridViewSortOption1;
            this.dgvBody.TabIndex = 0;
            this.dgvBody.UseEditMenu = false;
            // 
            // clmClass1
            // 
            this.clmClass1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill;
            dataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.True;
            this.clmClass1.DefaultCellStyle = dataGridViewCellStyle2;
            this.clmClass1.FillWeight = 65F;
            this.clmClass1.HeaderText = "Class1";
            this.clmClass1.Name = "clmClass1";
            this.clmClass1.Resizable = System.Windows.Forms.DataGridViewTriState.False;
            // 
            // clmClass2
            // 
            this.clmClass2.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill;
            this.clmClass2.FillWeight = 110F;
            this.clmClass2.HeaderText = "Class2";
            this.clmClass2.Name = "clmClass2";
            this.clmClass2.Resizable = System.Windows.Forms.DataGridViewTriState.False;
            // 
            // clmSummary
            // 
            this.clmSummary.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill;
            this.clmSummary.FillWeight = 220F;
            this.clmSummary.HeaderText = "Summary";
            this.clmSummary.Name = "clmSummary";
            this.clmSummary.Resizable = System.Windows.Forms.DataGridViewTriState.False;
            // 
            // clmJudgeMethod
            // 
            this.clmJudgeMethod.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill;
            this.clmJudgeMethod.FillWeight = 174F;
            this.clmJudgeMethod.HeaderText = "JudgeMethod";
            this.clmJudgeMethod.Name = "clmJudgeMethod";
            this.clmJudgeMethod.Resizable = System.Windows.Forms.DataGridViewTriState.False;
            // 
            // clmJudge
            // 
            this.clmJudge.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill;
            dataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter;
            this.clmJudge.DefaultCellStyle = dataGridViewCellStyle3;
            this.clmJudge.FillWeight = 32F;
            this.clmJudge.HeaderText = "Judge";
            this.clmJudge.Name = "clmJudge";
            this.clmJudge.Resizable = System.Windows.Forms.DataGridViewTriState.False;
            // 
            // clmDefect
            // 
            this.clmDefect.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill;
            this.clmDefect.FillWeight = 175F;
            this.clmDefect.HeaderText = "Defect";
            this.clmDefect.Name = "clmDefect";
            this.clmDefect.Resizable = System.Windows.Forms.DataGridViewTriState.False;
            // 
            // clmAction
            // 
            this.clmAction.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill;
            this.clmAction.FillWeight = 175F;
            this.clmAction.HeaderText = "Action";
            this.clmAction.Name = "clmAction";
            this.clmAction.Resizable = System.Windows.Forms.DataGridViewTriState.False;
            // 
            // clmPerson
            // 
            this.clmPerson.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill;
            dataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter;
            this.clmPerson.DefaultCellStyle = dataGridViewCellStyle4;
            this.clmPerson.FillWeight = 55F;
            this.clmPerson.HeaderText = "Person";
            this.clmPerson.Name = "clmPerson";
            this.clmPerson.Resizable = System.Windows.Forms.DataGridViewTriState.False;
            // 
            // clmScheduledDate
            // 
            this.clmScheduledDate.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill;
            dataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter;
            this.clmScheduledDate.DefaultCellStyle = dataGridViewCellStyle5;
            this.clmScheduledDate.FillWeight = 55F;
            this.clmScheduledDate.HeaderText = "ScheduledDate";
            this.clmScheduledDate.Name = "clmScheduledDate";
            this.clmScheduledDate.Resizable = System.Windows.Forms.DataGridViewTriState.False;
            // 
            // clmCompletedDate
            // 
            this.clmCompletedDate.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill;
            dataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter;
            this.clmCompletedDate.DefaultCellStyle = dataGridViewCellStyle6;
            this.clmCompletedDate.FillWeight = 55F;
            this.clmCompletedDate.HeaderText = "CompletedDate";
            this.clmCompletedDate.Name = "clmCompletedDate";
            this.clmCompletedDate.Resizable = System.Windows.Forms.DataGridViewTriState.False;
            // 
            // dgvHead
            // 
            this.dgvHead.AllowUserToDeleteRows = false;
            this.dgvHead.AllowUserToResizeColumns = false;
            this.dgvHead.AllowUserToResizeRows = false;
            this.dgvHead.BackgroundColor = System.Drawing.Color.White;
            this.dgvHead.BorderColor = System.Drawing.Color.Black;
            this.dgvHead.BorderStyle = System.Windows.Forms.BorderStyle.None;
            this.dgvHead.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableWithoutHeaderText;
            this.dgvHead.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize;
            this.dgvHead.ColumnHeadersVisible = false;
            this.dgvHead.Columns.AddRange(new System.Windows.Forms.DataGridViewColumn[] {
            this.clmHead1,
            this.clmHead2,
            this.clmHead3,
            this.clmHead4,
            this.clmHead5,
            this.clmHead6,
            this.clmHead7});
            dataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft;
            dataGridViewCellStyle7.BackColor = System.Drawing.SystemColors.Window;
            dataGridViewCellStyle7.Font = new System.Drawing.Font("MS UI Gothic", 9F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            dataGridViewCellStyle7.ForeColor = System.Drawing.SystemColors.ControlText;
            dataGridViewCellStyle7.SelectionBackColor = System.Drawing.SystemColors.Window;
            dataGridViewCellStyle7.SelectionForeColor = System.Drawing.SystemColors.ControlText;
            dataGridViewCellStyle7.WrapMode = System.Windows.Forms.DataGridViewTriState.False;
            this.dgvHead.DefaultCellStyle = dataGridViewCellStyle7;
            this.dgvHead.Dock = System.Windows.Forms.DockStyle.Top;
            this.dgvHead.DoubleBuffered = true;
            this.dgvHead.EnableHeadersVisualStyles = false;
            this.dgvHead.GridColor = System.Drawing.Color.Black;
            this.dgvHead.HideSelection = false;
            this.dgvHead.Location = new System.Drawing.Point(20, 20);
            this.dgvHead.Margin = new System.Windows.Forms.Padding(0);
            dataGridViewMouseOverCellStyle2.BackColor = System.Drawing.Color.Empty;
            dataGridViewMouseOverCellStyle2.ColumnFrozenIgnore = false;
            dataGridViewMouseOverCellStyle2.ForeColor = System.Drawing.Color.Empty;
            dataGridViewMouseOverCellStyle2.RowFrozenIgnore = false;
            dataGridViewMouseOverCellStyle2.SelectionBackColor = System.Drawing.Color.Empty;
            dataGridViewMouseOverCellStyle2.SelectionForeColor = System.Drawing.Color.Empty;
            dataGridViewMouseOverCellStyle2.Target = Ralvero.Common.UI.DataGridViewMouseOverCellStyleTarget.None;
            this.dgvHead.MouseOverCellStyle = dataGridViewMouseOverCellStyle2;
            this.dgvHead.Name = "dgvHead";
            this.dgvHead.ReadOnlyCellSkip = false;
            this.dgvHead.RowHeadersVisible = false;
            this.dgvHead.RowTemplate.Height = 21;
            this.dgvHead.ScrollBars = System.Windows.Forms.ScrollBars.None;
            this.dgvHead.Size = new System.Drawing.Size(558, 60);
            dataGridViewSortOption2.ValueEmptyIsLast = false;
            this.dgvHead.SortOption = dataGridViewSortOption2;
            this.dgvHead.TabIndex = 1;
            this.dgvHead.UseEditMenu = false;
            // 
            // clmHead1
            // 
            this.clmHead1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill;
            this.clmHead1.FillWeight = 99F;
            this.clmHead1.HeaderText = "clmHead1";
            this.clmHead1.Name = "clmHead1";
            this.clmHead1.Resizable = System.Windows.Forms.DataGridViewTriState.False;
            // 
            // clmHead2
            // 
            this.clmHead2.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill;
            this.clmHead2.FillWeight = 90F;
            this.clmHead2.HeaderText = "clmHead2";
            this.clmHead2.Name = "clmHead2";
            this.clmHead2.Resizable = System.Windows.Forms.DataGridViewTriState.False;
            // 
            // clmHead3
            // 
            this.clmHead3.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill;
            this.clmHead3.FillWeight = 147F;
            this.clmHead3.HeaderText = "clmHead3";
            this.clmHead3.Name = "clmHead3";
            this.clmHead3.Resizable = System.Windows.Forms.DataGridViewTriState.False;
            // 
            // clmHead4
            // 
            this.clmHead4.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill;
            this.clmHead4.FillWeight = 396F;
            this.clmHead4.HeaderText = "clmHead4";
            this.clmHead4.Name = "clmHead4";
            this.clmHead4.Resizable = System.Windows.Forms.DataGridViewTriState.False;
            // 
            // clmHead5
            // 
            this.clmHead5.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill;
            this.clmHead5.FillWeight = 50F;
            this.clmHead5.HeaderText = "clmHead5";
            this.clmHead5.Name = "clmHead5";
            this.clmHead5.Resizable = System.Windows.Forms.DataGridViewTriState.False;
            // 
            // clmHead6
            // 
            this.clmHead6.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill;
            this.clmHead6.FillWeight = 158F;
            this.clmHead6.HeaderText = "clmHead6";
            this.clmHead6.Name = "clmHead6";
            this.clmHead6.Resizable = System.Windows.Forms.DataGridViewTriState.False;
            // 
            // clmHead7
            // 
            this.clmHead7.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill;
            this.clmHead7.FillWeight = 70F;
            this.clmHead7.HeaderText = "clmHead7";
            this.clmHead7.Name = "clmHead7";
            this.clmHead7.Resizable = System.Windows.Forms.DataGridViewTriState.False;
            // 
            // pnlSpace
            // 
            this.pnlSpace.Dock = System.Windows.Forms.DockStyle.Top;
            this.pnlSpace.Location = new System.Drawing.Point(20, 80);
            this.pnlSpace.Margin = new System.Windows.Forms.Padding(0);
            this.pnlSpace.Name = "pnlSpace";
            this.pnlSpace.Size = new System.Drawing.Size(558, 2);
            this.pnlSpace.TabIndex = 2;
            // 
            // CraneInspactionPdfLayoutForm
            // 
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None;
            this.BackColor = System.Drawing.Color.Black;
            this.ClientSize = new System.Drawing.Size(600, 848);
            this.Name = "CraneInspactionPdfLayoutForm";
            this.Padding = new System.Windows.Forms.Padding(1);
            this.Text = "CranePrintLayoutForm";
            this.Load += new System.EventHandler(this.CraneInspactionPdfLayoutForm_Load);
            this.pnlBase.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.dgvBody)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.dgvHead)).EndInit();
            this.ResumeLayout(false);

        }

        #endregion

        private Ralvero.Common.UI.DataGridViewEx dgvBody;
        private Ralvero.Common.UI.DataGridViewEx dgvHead;
        private System.Windows.Forms.DataGridViewTextBoxColumn clmHead1;
        private System.Windows.Forms.DataGridViewTextBoxColumn clmHead2;
        private System.Windows.Forms.DataGridViewTextBoxColumn clmHead3;
        private System.Windows.Forms.DataGridViewTextBoxColumn clmHead4;
        private System.Windows.Forms.DataGridViewTextBoxColumn clmHead5;
        private System.Windows.Forms.DataGridViewTextBoxColumn clmHead6;
        private System.Windows.Forms.DataGridViewTextBoxColumn clmHead7;
        private System.Windows.Forms.Panel pnlSpace;
        private System.Windows.Forms.DataGridViewTextBoxColumn clmClass1;
        private System.Windows.Forms.DataGridViewTextBoxColumn clmClass2;
        private System.Windows.Forms.DataGridViewTextBoxColumn clmSummary;
        private System.Windows.Forms.DataGridViewTextBoxColumn clmJudgeMethod;
        private System.Windows.Forms.DataGridViewTextBoxColumn clmJudge;
        private System.Windows.Forms.DataGridViewTextBoxColumn clmDefect;
        private System.Windows.Forms.DataGridViewTextBoxColumn clmAction;
        private System.Windows.Forms.DataGridViewTextBoxColumn clmPerson;
        private System.Windows.Forms.DataGridViewTextBoxColumn clmScheduledDate;
        private System.Windows.Forms.DataGridViewTextBoxColumn clmCompletedDate;
    }
}
