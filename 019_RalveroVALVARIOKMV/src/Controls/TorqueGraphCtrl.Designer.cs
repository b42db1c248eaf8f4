using Ralvero.Common.UI;
using Ralvero.VALVARIO.KMLib.Controls;
using System.Drawing;
using System.Windows.Forms;

namespace Ralvero.VALVARIO.KMV.Controls
{
    partial class TorqueGraphCtrl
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
            DataGridViewMouseOverCellStyle mouseOverCellStyle = new DataGridViewMouseOverCellStyle();
            DataGridViewSortOption sortOption = new DataGridViewSortOption();
            this.lpTorqueChara = new LinerPanel();
            this.lblSpace = new Label();
            this.caption1 = new Caption();
            this.trGraph = new TorqueRevGraph();
            this.dgvTorqueChara = new KmDataGridView();
            this.clmMainAxisRev = new DataGridViewTextBoxColumn();
            this.clmTorque = new DataGridViewTextBoxColumn();
            this.lpTorqueChara.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.dgvTorqueChara)).BeginInit();
            this.SuspendLayout();
            // 
            // lpTorqueChara
            // 
            this.lpTorqueChara.AutoSize = true;
            this.lpTorqueChara.AutoSizeMode = AutoSizeMode.GrowAndShrink;
            this.lpTorqueChara.Controls.Add(this.trGraph);
            this.lpTorqueChara.Controls.Add(this.lblSpace);
            this.lpTorqueChara.Controls.Add(this.dgvTorqueChara);
            this.lpTorqueChara.Dock = DockStyle.Fill;
            this.lpTorqueChara.Header.FontSize = 0F;
            this.lpTorqueChara.Header.ForeColor = SystemColors.ControlText;
            this.lpTorqueChara.Header.Padding = new Padding(0, 0, 4, 0);
            this.lpTorqueChara.Header.Text = "";
            this.lpTorqueChara.Header.TextAlign = ContentAlignment.MiddleLeft;
            this.lpTorqueChara.Header.Visible = false;
            this.lpTorqueChara.Header.Width = 150;
            this.lpTorqueChara.Location = new Point(0, 30);
            this.lpTorqueChara.Margin = new Padding(4);
            this.lpTorqueChara.Name = "lpTorqueChara";
            this.lpTorqueChara.Padding = new Padding(4);
            this.lpTorqueChara.Size = new Size(1176, 331);
            this.lpTorqueChara.TabIndex = 92;
            this.lpTorqueChara.UnderlineColor = SystemColors.ControlDark;
            this.lpTorqueChara.UnderlineVisible = false;
            // 
            // lblSpace
            // 
            this.lpTorqueChara.SetHorizontalDock(this.lblSpace, LinerPanelHorizontalDock.Left);
            this.lblSpace.Location = new Point(295, 159);
            this.lblSpace.Margin = new Padding(4, 0, 4, 0);
            this.lblSpace.Name = "lblSpace";
            this.lblSpace.Size = new Size(15, 13);
            this.lblSpace.TabIndex = 35;
            this.lblSpace.Text = "\u3000";
            this.lblSpace.TextAlign = ContentAlignment.MiddleCenter;
            this.lpTorqueChara.SetVerticalDock(this.lblSpace, LinerPanelVerticalDock.Center);
            // 
            // caption1
            // 
            this.caption1.CaptionBackColor = Color.Empty;
            this.caption1.Dock = DockStyle.Top;
            this.caption1.Location = new Point(0, 0);
            this.caption1.Name = "caption1";
            this.caption1.Size = new Size(1176, 30);
            this.caption1.Style = CaptionStyle.Default;
            this.caption1.TabIndex = 93;
            this.caption1.TabStop = false;
            this.caption1.Text = "||ワーク回転軸||";
            // 
            // trGraph
            // 
            this.lpTorqueChara.SetHorizontalDock(this.trGraph, LinerPanelHorizontalDock.Fill);
            this.trGraph.Location = new Point(310, 18);
            this.trGraph.Margin = new Padding(5);
            this.trGraph.Name = "trGraph";
            this.trGraph.Size = new Size(862, 294);
            this.trGraph.TabIndex = 36;
            this.lpTorqueChara.SetVerticalDock(this.trGraph, LinerPanelVerticalDock.Center);
            // 
            // dgvTorqueChara
            // 
            this.dgvTorqueChara.AllowUserToAddRows = false;
            this.dgvTorqueChara.AllowUserToDeleteRows = false;
            this.dgvTorqueChara.AllowUserToResizeColumns = false;
            this.dgvTorqueChara.AllowUserToResizeRows = false;
            this.dgvTorqueChara.BorderColor = SystemColors.ControlDarkDark;
            this.dgvTorqueChara.BorderStyle = BorderStyle.None;
            this.dgvTorqueChara.ClipboardCopyMode = DataGridViewClipboardCopyMode.EnableWithoutHeaderText;
            this.dgvTorqueChara.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.AutoSize;
            this.dgvTorqueChara.Columns.AddRange(new DataGridViewColumn[] {
            this.clmMainAxisRev,
            this.clmTorque});
            this.dgvTorqueChara.DoubleBuffered = true;
            this.dgvTorqueChara.HideSelection = false;
            this.lpTorqueChara.SetHorizontalDock(this.dgvTorqueChara, LinerPanelHorizontalDock.Left);
            this.dgvTorqueChara.Location = new Point(4, 20);
            this.dgvTorqueChara.Margin = new Padding(4);
            mouseOverCellStyle.BackColor = Color.Empty;
            mouseOverCellStyle.ColumnFrozenIgnore = false;
            mouseOverCellStyle.ForeColor = Color.Empty;
            mouseOverCellStyle.RowFrozenIgnore = false;
            mouseOverCellStyle.SelectionBackColor = Color.Empty;
            mouseOverCellStyle.SelectionForeColor = Color.Empty;
            mouseOverCellStyle.Target = DataGridViewMouseOverCellStyleTarget.None;
            this.dgvTorqueChara.MouseOverCellStyle = mouseOverCellStyle;
            this.dgvTorqueChara.MultiSelect = false;
            this.dgvTorqueChara.Name = "dgvTorqueChara";
            this.dgvTorqueChara.ReadOnly = true;
            this.dgvTorqueChara.ReadOnlyCellSkip = false;
            this.dgvTorqueChara.RowHeadersVisible = false;
            this.dgvTorqueChara.RowTemplate.Height = 30;
            this.dgvTorqueChara.Size = new Size(291, 291);
            sortOption.ValueEmptyIsLast = false;
            this.dgvTorqueChara.SortOption = sortOption;
            this.dgvTorqueChara.TabIndex = 0;
            this.dgvTorqueChara.UseEditMenu = false;
            this.lpTorqueChara.SetVerticalDock(this.dgvTorqueChara, LinerPanelVerticalDock.Center);
            this.dgvTorqueChara.VisualStyle = DataGridViewVisualStyle.Standard;
            this.dgvTorqueChara.CellValueChanged += new DataGridViewCellEventHandler(this.dgvTorqueChara_CellValueChanged);
            // 
            // clmMainAxisRev
            // 
            this.clmMainAxisRev.AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill;
            this.clmMainAxisRev.HeaderText = "||主軸回転数[rpm]||";
            this.clmMainAxisRev.Name = "clmMainAxisRev";
            this.clmMainAxisRev.ReadOnly = true;
            this.clmMainAxisRev.Resizable = DataGridViewTriState.True;
            this.clmMainAxisRev.SortMode = DataGridViewColumnSortMode.NotSortable;
            // 
            // clmTorque
            // 
            this.clmTorque.AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill;
            this.clmTorque.HeaderText = "||トルク[Nm]||";
            this.clmTorque.Name = "clmTorque";
            this.clmTorque.ReadOnly = true;
            this.clmTorque.Resizable = DataGridViewTriState.True;
            this.clmTorque.SortMode = DataGridViewColumnSortMode.NotSortable;
            // 
            // TorqueGraphCtrl
            // 
            this.AutoScaleMode = AutoScaleMode.None;
            this.AutoSize = true;
            this.Controls.Add(this.lpTorqueChara);
            this.Controls.Add(this.caption1);
            this.Name = "TorqueGraphCtrl";
            this.Size = new Size(1176, 361);
            this.lpTorqueChara.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.dgvTorqueChara)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();
        }

        private LinerPanel lpTorqueChara;
        private TorqueRevGraph trGraph;
        private Label lblSpace;
        private KmDataGridView dgvTorqueChara;
        private DataGridViewTextBoxColumn clmMainAxisRev;
        private DataGridViewTextBoxColumn clmTorque;
        private Caption caption1;
    }
}
