using Ralvero.VALVARIO.KMLib.Controls;

namespace Ralvero.VALVARIO.KMV.Forms
{
    partial class AxisTorqueCharaForm
    {
        private System.ComponentModel.IContainer components = null;

        private KmButton btnSave;
        private KmButton btnCancel;
        private KmRadioButton rdoGraphAndValue;
        private KmRadioButton rdoGraphOnly;
        private System.Windows.Forms.DataGridViewTextBoxColumn dataGridViewTextBoxColumn1;
        private System.Windows.Forms.DataGridViewTextBoxColumn dataGridViewTextBoxColumn2;
        private Controls.TorqueGraphCtrl torqueGraphCtrl1;
        private Controls.TorqueGraphCtrl torqueGraphCtrl2;
        private System.Windows.Forms.Panel pnlNormalModeButtons;
        private System.Windows.Forms.Panel pnlEditModeButtons;
        private KmButton btnEditApply;
        private KmButton btnEditCancel;
        private Ralvero.Common.UI.LinerPanel linerPanel1;
        private Ralvero.Common.UI.BoolBox boolUnitIsKgf;
        private System.Windows.Forms.Panel panel1;
        private System.Windows.Forms.Label label1;

        /// <summary>
        /// 使用中のリソースをすべてクリーンアップします。
        /// </summary>
        /// <param name="disposing">マネージ リソースを破棄する場合は true を指定し、その他の場合は false を指定します。</param>
        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        #region Windows フォーム デザイナで生成されたコード

        /// <summary>
        /// デザイナ サポートに必要なメソッドです。このメソッドの内容を
        /// コード エディタで変更しないでください。
        /// </summary>
        private void InitializeComponent()
        {
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(AxisTorqueCharaForm));
            System.Windows.Forms.DataGridViewCellStyle dataGridViewCellStyle1 = new System.Windows.Forms.DataGridViewCellStyle();
            System.Windows.Forms.DataGridViewCellStyle dataGridViewCellStyle2 = new System.Windows.Forms.DataGridViewCellStyle();
            this.btnSave = new KmButton();
            this.btnCancel = new KmButton();
            this.rdoGraphAndValue = new KmRadioButton();
            this.rdoGraphOnly = new KmRadioButton();
            this.dataGridViewTextBoxColumn1 = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.dataGridViewTextBoxColumn2 = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.pnlNormalModeButtons = new System.Windows.Forms.Panel();
            this.pnlEditModeButtons = new System.Windows.Forms.Panel();
            this.btnEditApply = new KmButton();
            this.btnEditCancel = new KmButton();
            this.torqueGraphCtrl2 = new Controls.TorqueGraphCtrl();
            this.torqueGraphCtrl1 = new Controls.TorqueGraphCtrl();
            this.linerPanel1 = new Ralvero.Common.UI.LinerPanel();
            this.boolUnitIsKgf = new Ralvero.Common.UI.BoolBox();
            this.panel1 = new System.Windows.Forms.Panel();
            this.label1 = new System.Windows.Forms.Label();
            this.pnlMenu.SuspendLayout();
            this.pnlMain.SuspendLayout();
            this.pnlTool.SuspendLayout();
            this.pnlNormalModeButtons.SuspendLayout();
            this.pnlEditModeButtons.SuspendLayout();
            this.linerPanel1.SuspendLayout();
            this.SuspendLayout();
            // 
            // pnlMenu
            // 
            this.pnlMenu.Controls.Add(this.btnSave);
            this.pnlMenu.Controls.Add(this.pnlEditModeButtons);
            this.pnlMenu.Controls.Add(this.pnlNormalModeButtons);
            this.pnlMenu.Controls.Add(this.rdoGraphAndValue);
            this.pnlMenu.Controls.Add(this.rdoGraphOnly);
            this.pnlMenu.Location = new System.Drawing.Point(0, 386);
            this.pnlMenu.Size = new System.Drawing.Size(734, 40);
            // 
            // pnlMain
            // 
            this.pnlMain.AutoScroll = true;
            this.pnlMain.Controls.Add(this.torqueGraphCtrl2);
            this.pnlMain.Controls.Add(this.torqueGraphCtrl1);
            this.pnlMain.Location = new System.Drawing.Point(0, 42);
            this.pnlMain.Size = new System.Drawing.Size(734, 340);
            // 
            // pnlTool
            // 
            this.pnlTool.Controls.Add(this.linerPanel1);
            this.pnlTool.Size = new System.Drawing.Size(734, 34);
            // 
            // btnSave
            // 
            this.btnSave.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("btnSave.BackgroundImage")));
            this.btnSave.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch;
            this.btnSave.BackgroundSize = 0;
            this.btnSave.DisabledImage = null;
            this.btnSave.Dock = System.Windows.Forms.DockStyle.Right;
            this.btnSave.EnabledImage = null;
            this.btnSave.FillColor = System.Drawing.Color.Transparent;
            this.btnSave.FillColor2 = System.Drawing.Color.Transparent;
            this.btnSave.Image = global::Ralvero.VALVARIO.KMV.Properties.Resources.Save20;
            this.btnSave.ImageAlign = System.Drawing.ContentAlignment.MiddleRight;
            this.btnSave.Location = new System.Drawing.Point(132, 2);
            this.btnSave.Margin = new System.Windows.Forms.Padding(4);
            this.btnSave.Name = "btnSave";
            this.btnSave.Size = new System.Drawing.Size(150, 36);
            this.btnSave.Style = Ralvero.Common.UI.ButtonStyle.Text;
            this.btnSave.TabIndex = 0;
            this.btnSave.Text = "||画像保存||";
            this.btnSave.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText;
            this.btnSave.UseVisualStyleBackColor = true;
            this.btnSave.Click += new System.EventHandler(this.btnSave_Click);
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
            this.btnCancel.Location = new System.Drawing.Point(0, 0);
            this.btnCancel.Margin = new System.Windows.Forms.Padding(4);
            this.btnCancel.Name = "btnCancel";
            this.btnCancel.Size = new System.Drawing.Size(150, 36);
            this.btnCancel.Style = Ralvero.Common.UI.ButtonStyle.Text;
            this.btnCancel.TabIndex = 1;
            this.btnCancel.Text = "||閉じる||";
            this.btnCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText;
            this.btnCancel.UseVisualStyleBackColor = true;
            this.btnCancel.Click += new System.EventHandler(this.btnCancel_Click);
            // 
            // rdoGraphAndValue
            // 
            this.rdoGraphAndValue.Dock = System.Windows.Forms.DockStyle.Left;
            this.rdoGraphAndValue.Location = new System.Drawing.Point(132, 2);
            this.rdoGraphAndValue.Name = "rdoGraphAndValue";
            this.rdoGraphAndValue.Size = new System.Drawing.Size(152, 36);
            this.rdoGraphAndValue.TabIndex = 0;
            this.rdoGraphAndValue.TabStop = true;
            this.rdoGraphAndValue.Text = "||グラフ＋値||";
            this.rdoGraphAndValue.UseVisualStyleBackColor = true;
            this.rdoGraphAndValue.CheckedChanged += new System.EventHandler(this.ctrl_Change);
            // 
            // rdoGraphOnly
            // 
            this.rdoGraphOnly.Checked = true;
            this.rdoGraphOnly.Dock = System.Windows.Forms.DockStyle.Left;
            this.rdoGraphOnly.Location = new System.Drawing.Point(2, 2);
            this.rdoGraphOnly.Name = "rdoGraphOnly";
            this.rdoGraphOnly.Size = new System.Drawing.Size(130, 36);
            this.rdoGraphOnly.TabIndex = 1;
            this.rdoGraphOnly.TabStop = true;
            this.rdoGraphOnly.Text = "||グラフのみ||";
            this.rdoGraphOnly.UseVisualStyleBackColor = true;
            this.rdoGraphOnly.CheckedChanged += new System.EventHandler(this.ctrl_Change);
            // 
            // dataGridViewTextBoxColumn1
            // 
            this.dataGridViewTextBoxColumn1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill;
            dataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft;
            this.dataGridViewTextBoxColumn1.DefaultCellStyle = dataGridViewCellStyle1;
            this.dataGridViewTextBoxColumn1.HeaderText = "||主軸回転数[rpm]||";
            this.dataGridViewTextBoxColumn1.Name = "dataGridViewTextBoxColumn1";
            this.dataGridViewTextBoxColumn1.Resizable = System.Windows.Forms.DataGridViewTriState.True;
            this.dataGridViewTextBoxColumn1.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable;
            // 
            // dataGridViewTextBoxColumn2
            // 
            this.dataGridViewTextBoxColumn2.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill;
            dataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft;
            this.dataGridViewTextBoxColumn2.DefaultCellStyle = dataGridViewCellStyle2;
            this.dataGridViewTextBoxColumn2.HeaderText = "||トルク[Nm]||";
            this.dataGridViewTextBoxColumn2.Name = "dataGridViewTextBoxColumn2";
            this.dataGridViewTextBoxColumn2.Resizable = System.Windows.Forms.DataGridViewTriState.True;
            this.dataGridViewTextBoxColumn2.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable;
            // 
            // pnlNormalModeButtons
            // 
            this.pnlNormalModeButtons.AutoSize = true;
            this.pnlNormalModeButtons.Controls.Add(this.btnCancel);
            this.pnlNormalModeButtons.Dock = System.Windows.Forms.DockStyle.Right;
            this.pnlNormalModeButtons.Location = new System.Drawing.Point(582, 2);
            this.pnlNormalModeButtons.Name = "pnlNormalModeButtons";
            this.pnlNormalModeButtons.Size = new System.Drawing.Size(150, 36);
            this.pnlNormalModeButtons.TabIndex = 2;
            // 
            // pnlEditModeButtons
            // 
            this.pnlEditModeButtons.AutoSize = true;
            this.pnlEditModeButtons.Controls.Add(this.btnEditApply);
            this.pnlEditModeButtons.Controls.Add(this.btnEditCancel);
            this.pnlEditModeButtons.Dock = System.Windows.Forms.DockStyle.Right;
            this.pnlEditModeButtons.Location = new System.Drawing.Point(282, 2);
            this.pnlEditModeButtons.Name = "pnlEditModeButtons";
            this.pnlEditModeButtons.Size = new System.Drawing.Size(300, 36);
            this.pnlEditModeButtons.TabIndex = 3;
            // 
            // btnEditApply
            // 
            this.btnEditApply.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("btnEditApply.BackgroundImage")));
            this.btnEditApply.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch;
            this.btnEditApply.BackgroundSize = 0;
            this.btnEditApply.DisabledImage = null;
            this.btnEditApply.Dock = System.Windows.Forms.DockStyle.Right;
            this.btnEditApply.EnabledImage = null;
            this.btnEditApply.FillColor = System.Drawing.Color.Transparent;
            this.btnEditApply.FillColor2 = System.Drawing.Color.Transparent;
            this.btnEditApply.Image = global::Ralvero.VALVARIO.KMV.Properties.Resources.Ok15;
            this.btnEditApply.ImageAlign = System.Drawing.ContentAlignment.MiddleRight;
            this.btnEditApply.Location = new System.Drawing.Point(0, 0);
            this.btnEditApply.Margin = new System.Windows.Forms.Padding(4);
            this.btnEditApply.Name = "btnEditApply";
            this.btnEditApply.Size = new System.Drawing.Size(150, 36);
            this.btnEditApply.Style = Ralvero.Common.UI.ButtonStyle.Text;
            this.btnEditApply.TabIndex = 0;
            this.btnEditApply.Text = "OK";
            this.btnEditApply.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText;
            this.btnEditApply.UseVisualStyleBackColor = true;
            this.btnEditApply.Click += new System.EventHandler(this.btnEditApply_Click);
            // 
            // btnEditCancel
            // 
            this.btnEditCancel.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("btnEditCancel.BackgroundImage")));
            this.btnEditCancel.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch;
            this.btnEditCancel.BackgroundSize = 0;
            this.btnEditCancel.DisabledImage = null;
            this.btnEditCancel.Dock = System.Windows.Forms.DockStyle.Right;
            this.btnEditCancel.EnabledImage = null;
            this.btnEditCancel.FillColor = System.Drawing.Color.Transparent;
            this.btnEditCancel.FillColor2 = System.Drawing.Color.Transparent;
            this.btnEditCancel.Image = global::Ralvero.VALVARIO.KMV.Properties.Resources.Cancel15;
            this.btnEditCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleRight;
            this.btnEditCancel.Location = new System.Drawing.Point(150, 0);
            this.btnEditCancel.Margin = new System.Windows.Forms.Padding(4);
            this.btnEditCancel.Name = "btnEditCancel";
            this.btnEditCancel.Size = new System.Drawing.Size(150, 36);
            this.btnEditCancel.Style = Ralvero.Common.UI.ButtonStyle.Text;
            this.btnEditCancel.TabIndex = 1;
            this.btnEditCancel.Text = "||キャンセル||";
            this.btnEditCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText;
            this.btnEditCancel.UseVisualStyleBackColor = true;
            this.btnEditCancel.Click += new System.EventHandler(this.btnEditCancel_Click);
            // 
            // torqueGraphCtrl2
            // 
            this.torqueGraphCtrl2.AutoSize = true;
            this.torqueGraphCtrl2.AxisCharas = null;
            this.torqueGraphCtrl2.CaptionText = null;
            this.torqueGraphCtrl2.Dock = System.Windows.Forms.DockStyle.Top;
            this.torqueGraphCtrl2.Font = new System.Drawing.Font("Meiryo UI", 12F);
            this.torqueGraphCtrl2.IsEditMode = false;
            this.torqueGraphCtrl2.IsGraphOnly = false;
            this.torqueGraphCtrl2.Location = new System.Drawing.Point(0, 342);
            this.torqueGraphCtrl2.Margin = new System.Windows.Forms.Padding(18, 15, 18, 15);
            this.torqueGraphCtrl2.Name = "torqueGraphCtrl2";
            this.torqueGraphCtrl2.Size = new System.Drawing.Size(717, 342);
            this.torqueGraphCtrl2.TabIndex = 94;
            this.torqueGraphCtrl2.VisibleCaption = true;
            // 
            // torqueGraphCtrl1
            // 
            this.torqueGraphCtrl1.AutoSize = true;
            this.torqueGraphCtrl1.AxisCharas = null;
            this.torqueGraphCtrl1.CaptionText = null;
            this.torqueGraphCtrl1.Dock = System.Windows.Forms.DockStyle.Top;
            this.torqueGraphCtrl1.Font = new System.Drawing.Font("Meiryo UI", 12F);
            this.torqueGraphCtrl1.IsEditMode = false;
            this.torqueGraphCtrl1.IsGraphOnly = false;
            this.torqueGraphCtrl1.Location = new System.Drawing.Point(0, 0);
            this.torqueGraphCtrl1.Margin = new System.Windows.Forms.Padding(12, 9, 12, 9);
            this.torqueGraphCtrl1.Name = "torqueGraphCtrl1";
            this.torqueGraphCtrl1.Size = new System.Drawing.Size(717, 342);
            this.torqueGraphCtrl1.TabIndex = 93;
            this.torqueGraphCtrl1.VisibleCaption = true;
            // 
            // linerPanel1
            // 
            this.linerPanel1.Controls.Add(this.boolUnitIsKgf);
            this.linerPanel1.Controls.Add(this.panel1);
            this.linerPanel1.Controls.Add(this.label1);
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
            this.linerPanel1.Size = new System.Drawing.Size(730, 30);
            this.linerPanel1.TabIndex = 0;
            this.linerPanel1.UnderlineColor = System.Drawing.SystemColors.ControlDark;
            this.linerPanel1.UnderlineVisible = false;
            // 
            // boolUnitIsKgf
            // 
            this.boolUnitIsKgf.FalseText = "||[N・m]||";
            this.linerPanel1.SetHorizontalDock(this.boolUnitIsKgf, Ralvero.Common.UI.LinerPanelHorizontalDock.Left);
            this.boolUnitIsKgf.IsVertical = false;
            this.boolUnitIsKgf.Location = new System.Drawing.Point(67, 0);
            this.boolUnitIsKgf.Name = "boolUnitIsKgf";
            this.boolUnitIsKgf.ReversArrange = true;
            this.boolUnitIsKgf.Size = new System.Drawing.Size(248, 30);
            this.boolUnitIsKgf.Style = Ralvero.Common.UI.BoolBoxStyle.Normal;
            this.boolUnitIsKgf.TabIndex = 2;
            this.boolUnitIsKgf.TrueText = "||[kgf・m]||";
            this.boolUnitIsKgf.Value = false;
            this.linerPanel1.SetVerticalDock(this.boolUnitIsKgf, Ralvero.Common.UI.LinerPanelVerticalDock.Fill);
            this.boolUnitIsKgf.ValueChanged += new System.EventHandler(this.boolUnitIsKgf_ValueChanged);
            // 
            // panel1
            // 
            this.linerPanel1.SetHorizontalDock(this.panel1, Ralvero.Common.UI.LinerPanelHorizontalDock.Left);
            this.panel1.Location = new System.Drawing.Point(57, 0);
            this.panel1.Name = "panel1";
            this.panel1.Size = new System.Drawing.Size(10, 30);
            this.panel1.TabIndex = 1;
            this.linerPanel1.SetVerticalDock(this.panel1, Ralvero.Common.UI.LinerPanelVerticalDock.Bottom);
            // 
            // label1
            // 
            this.label1.AutoSize = true;
            this.linerPanel1.SetHorizontalDock(this.label1, Ralvero.Common.UI.LinerPanelHorizontalDock.Left);
            this.label1.Location = new System.Drawing.Point(0, 5);
            this.label1.Name = "label1";
            this.label1.Size = new System.Drawing.Size(57, 20);
            this.label1.TabIndex = 0;
            this.label1.Text = "||単位系||";
            this.linerPanel1.SetVerticalDock(this.label1, Ralvero.Common.UI.LinerPanelVerticalDock.Fill);
            // 
            // AxisTorqueCharaForm
            // 
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None;
            this.ClientSize = new System.Drawing.Size(734, 426);
            this.Font = new System.Drawing.Font("Meiryo UI", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.Margin = new System.Windows.Forms.Padding(4);
            this.Name = "AxisTorqueCharaForm";
            this.Text = "||登録トルク線図||";
            this.ToolPanelVisible = true;
            this.Load += new System.EventHandler(this.SaveTorqueImageForm_Load);
            this.pnlMenu.ResumeLayout(false);
            this.pnlMenu.PerformLayout();
            this.pnlMain.ResumeLayout(false);
            this.pnlMain.PerformLayout();
            this.pnlTool.ResumeLayout(false);
            this.pnlNormalModeButtons.ResumeLayout(false);
            this.pnlEditModeButtons.ResumeLayout(false);
            this.linerPanel1.ResumeLayout(false);
            this.linerPanel1.PerformLayout();
            this.ResumeLayout(false);

        }

        #endregion
    }
}
