using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using Ralvero.VALVARIO.KMLib.Controls;
using static Ralvero.VALVARIO.HighSpeedSamplingPlugin.ViewerPlugin;

namespace Ralvero.VALVARIO.HighSpeedSamplingPlugin
{
	partial class DataTypeSelectForm
	{
		/// <summary>
		/// Required designer variable.
		/// </summary>
		private System.ComponentModel.IContainer components = null;

		/// <summary>
		/// Clean up any resources being used.
		/// </summary>
		/// <param name="disposing">true if managed resources should be disposed; otherwise, false.</param>
		protected override void Dispose(bool disposing)
		{
			if (disposing && (components != null))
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
			this.components = new System.ComponentModel.Container();
			Ralvero.Common.UI.DataGridViewMouseOverCellStyle dataGridViewMouseOverCellStyle2 = new Ralvero.Common.UI.DataGridViewMouseOverCellStyle();
			Ralvero.Common.UI.DataGridViewSortOption dataGridViewSortOption2 = new Ralvero.Common.UI.DataGridViewSortOption();
			System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(DataTypeSelectForm));
			this.panel1 = new System.Windows.Forms.Panel();
			this.linerPanel3 = new Ralvero.Common.UI.LinerPanel();
			this.chkShowAllItem = new Ralvero.VALVARIO.KMLib.Controls.KmCheckBox();
			this.linerPanel1 = new Ralvero.Common.UI.LinerPanel();
			this.lblDetail = new System.Windows.Forms.Label();
			this.dgv = new Ralvero.VALVARIO.KMLib.Controls.KmDataGridView();
			this.clmDataType = new System.Windows.Forms.DataGridViewTextBoxColumn();
			this.btnOk = new Ralvero.VALVARIO.KMLib.Controls.KmButton();
			this.linerPanel2 = new Ralvero.Common.UI.LinerPanel();
			this.linerPanel4 = new Ralvero.Common.UI.LinerPanel();
			this.btnCancel = new Ralvero.VALVARIO.KMLib.Controls.KmButton();
			this.panel3 = new System.Windows.Forms.Panel();
			this.editor = new Ralvero.Common.UI.Editor(this.components);
			this.pnlMenu.SuspendLayout();
			this.pnlMain.SuspendLayout();
			this.panel1.SuspendLayout();
			this.linerPanel3.SuspendLayout();
			this.linerPanel1.SuspendLayout();
			((System.ComponentModel.ISupportInitialize)(this.dgv)).BeginInit();
			this.linerPanel2.SuspendLayout();
			this.linerPanel4.SuspendLayout();
			this.SuspendLayout();
			// 
			// pnlMenu
			// 
			this.pnlMenu.Controls.Add(this.linerPanel2);
			this.pnlMenu.Location = new System.Drawing.Point(0, 462);
			this.pnlMenu.Size = new System.Drawing.Size(555, 40);
			// 
			// pnlMain
			// 
			this.pnlMain.Controls.Add(this.dgv);
			this.pnlMain.Controls.Add(this.panel1);
			this.pnlMain.Size = new System.Drawing.Size(555, 454);
			// 
			// panel1
			// 
			this.panel1.Controls.Add(this.linerPanel3);
			this.panel1.Controls.Add(this.linerPanel1);
			this.panel1.Dock = System.Windows.Forms.DockStyle.Top;
			this.panel1.Location = new System.Drawing.Point(0, 0);
			this.panel1.Name = "panel1";
			this.panel1.Padding = new System.Windows.Forms.Padding(3);
			this.panel1.Size = new System.Drawing.Size(555, 84);
			this.panel1.TabIndex = 0;
			// 
			// linerPanel3
			// 
			this.linerPanel3.Controls.Add(this.chkShowAllItem);
			this.linerPanel3.Dock = System.Windows.Forms.DockStyle.Top;
			this.linerPanel3.Header.FontSize = 0F;
			this.linerPanel3.Header.ForeColor = System.Drawing.SystemColors.ControlText;
			this.linerPanel3.Header.Padding = new System.Windows.Forms.Padding(0, 0, 4, 0);
			this.linerPanel3.Header.Text = "";
			this.linerPanel3.Header.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
			this.linerPanel3.Header.Visible = false;
			this.linerPanel3.Header.Width = 150;
			this.linerPanel3.Location = new System.Drawing.Point(3, 40);
			this.linerPanel3.Name = "linerPanel3";
			this.linerPanel3.Size = new System.Drawing.Size(549, 37);
			this.linerPanel3.TabIndex = 4;
			this.linerPanel3.UnderlineColor = System.Drawing.SystemColors.ControlDark;
			this.linerPanel3.UnderlineVisible = false;
			// 
			// chkShowAllItem
			// 
			this.chkShowAllItem.AutoSize = true;
			this.chkShowAllItem.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("chkShowAllItem.BackgroundImage")));
			this.chkShowAllItem.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch;
			this.chkShowAllItem.FillColor = System.Drawing.Color.Transparent;
			this.chkShowAllItem.FillColor2 = System.Drawing.Color.Transparent;
			this.linerPanel3.SetHorizontalDock(this.chkShowAllItem, Ralvero.Common.UI.LinerPanelHorizontalDock.Center);
			this.chkShowAllItem.Location = new System.Drawing.Point(168, 8);
			this.chkShowAllItem.Name = "chkShowAllItem";
			this.chkShowAllItem.PressColorRate = 80;
			this.chkShowAllItem.Size = new System.Drawing.Size(213, 20);
			this.chkShowAllItem.Style = Ralvero.Common.UI.ButtonStyle.Standard;
			this.chkShowAllItem.TabIndex = 4;
			this.chkShowAllItem.Text = "||推奨データ以外も表示する||";
			this.chkShowAllItem.UseVisualStyleBackColor = true;
			this.linerPanel3.SetVerticalDock(this.chkShowAllItem, Ralvero.Common.UI.LinerPanelVerticalDock.Middle);
			this.chkShowAllItem.CheckedChanged += new System.EventHandler(this.ctl_CtlChange);
			//
			// linerPanel1
			// 
			this.linerPanel1.Controls.Add(this.lblDetail);
			this.linerPanel1.Dock = System.Windows.Forms.DockStyle.Top;
			this.linerPanel1.Header.FontSize = 0F;
			this.linerPanel1.Header.ForeColor = System.Drawing.SystemColors.ControlText;
			this.linerPanel1.Header.Padding = new System.Windows.Forms.Padding(0, 0, 4, 0);
			this.linerPanel1.Header.Text = "";
			this.linerPanel1.Header.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
			this.linerPanel1.Header.Visible = false;
			this.linerPanel1.Header.Width = 150;
			this.linerPanel1.Location = new System.Drawing.Point(3, 3);
			this.linerPanel1.Name = "linerPanel1";
			this.linerPanel1.Size = new System.Drawing.Size(549, 37);
			this.linerPanel1.TabIndex = 3;
			this.linerPanel1.UnderlineColor = System.Drawing.SystemColors.ControlDark;
			this.linerPanel1.UnderlineVisible = false;
			// 
			// lblDetail
			// 
			this.lblDetail.AutoSize = true;
			this.lblDetail.Font = new System.Drawing.Font("MS UI Gothic", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
			this.linerPanel1.SetHorizontalDock(this.lblDetail, Ralvero.Common.UI.LinerPanelHorizontalDock.Center);
			this.lblDetail.Location = new System.Drawing.Point(158, 10);
			this.lblDetail.Name = "lblDetail";
			this.lblDetail.Size = new System.Drawing.Size(232, 16);
			this.lblDetail.TabIndex = 5;
			this.lblDetail.Text = "||測定するデータを選択してください||";
			this.lblDetail.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
			this.linerPanel1.SetVerticalDock(this.lblDetail, Ralvero.Common.UI.LinerPanelVerticalDock.Middle);
			// 
			// dgv
			// 
			this.dgv.AllowUserToAddRows = false;
			this.dgv.AllowUserToDeleteRows = false;
			this.dgv.AllowUserToResizeColumns = false;
			this.dgv.AllowUserToResizeRows = false;
			this.dgv.BorderColor = System.Drawing.SystemColors.ControlDarkDark;
			this.dgv.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableWithoutHeaderText;
			this.dgv.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize;
			this.dgv.ColumnHeadersVisible = false;
			this.dgv.Columns.AddRange(new System.Windows.Forms.DataGridViewColumn[] {
            this.clmDataType});
			this.dgv.Dock = System.Windows.Forms.DockStyle.Fill;
			this.dgv.DoubleBuffered = true;
			this.dgv.HideSelection = false;
			this.dgv.Location = new System.Drawing.Point(0, 84);
			dataGridViewMouseOverCellStyle2.BackColor = System.Drawing.Color.Empty;
			dataGridViewMouseOverCellStyle2.ColumnFrozenIgnore = false;
			dataGridViewMouseOverCellStyle2.ForeColor = System.Drawing.Color.Empty;
			dataGridViewMouseOverCellStyle2.RowFrozenIgnore = false;
			dataGridViewMouseOverCellStyle2.SelectionBackColor = System.Drawing.Color.Empty;
			dataGridViewMouseOverCellStyle2.SelectionForeColor = System.Drawing.Color.Empty;
			dataGridViewMouseOverCellStyle2.Target = Ralvero.Common.UI.DataGridViewMouseOverCellStyleTarget.CellOnly;
			this.dgv.MouseOverCellStyle = dataGridViewMouseOverCellStyle2;
			this.dgv.MultiSelect = false;
			this.dgv.Name = "dgv";
			this.dgv.ReadOnly = true;
			this.dgv.ReadOnlyCellSkip = false;
			this.dgv.RowHeadersVisible = false;
			this.dgv.RowTemplate.Height = 26;
			this.dgv.ScrollBars = System.Windows.Forms.ScrollBars.Vertical;
			this.dgv.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect;
			this.dgv.Size = new System.Drawing.Size(555, 370);
			dataGridViewSortOption2.ValueEmptyIsLast = false;
			this.dgv.SortOption = dataGridViewSortOption2;
			this.dgv.TabIndex = 1;
			this.dgv.UseEditMenu = false;
			this.dgv.VisualStyle = Ralvero.VALVARIO.KMLib.Controls.DataGridViewVisualStyle.Excel;
			this.dgv.CellDoubleClick += new System.Windows.Forms.DataGridViewCellEventHandler(this.dgv_CellDoubleClick);
			this.dgv.SelectionChanged += new System.EventHandler(this.dgv_SelectionChanged);
			// 
			// clmDataType
			// 
			this.clmDataType.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill;
			this.clmDataType.HeaderText = "DataType";
			this.clmDataType.Name = "clmDataType";
			this.clmDataType.ReadOnly = true;
			this.clmDataType.Resizable = System.Windows.Forms.DataGridViewTriState.True;
			this.clmDataType.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable;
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
			this.linerPanel4.SetHorizontalDock(this.btnOk, Ralvero.Common.UI.LinerPanelHorizontalDock.Left);
			this.btnOk.Location = new System.Drawing.Point(0, 0);
			this.btnOk.Name = "btnOk";
			this.btnOk.Size = new System.Drawing.Size(108, 36);
			this.btnOk.Style = Ralvero.Common.UI.ButtonStyle.Standard;
			this.btnOk.TabIndex = 1;
			this.btnOk.Text = "OK";
			this.btnOk.UseVisualStyleBackColor = true;
			this.linerPanel4.SetVerticalDock(this.btnOk, Ralvero.Common.UI.LinerPanelVerticalDock.Bottom);
			this.btnOk.Click += new System.EventHandler(this.btnOk_Click);
			// 
			// linerPanel2
			// 
			this.linerPanel2.Controls.Add(this.linerPanel4);
			this.linerPanel2.Dock = System.Windows.Forms.DockStyle.Fill;
			this.linerPanel2.Header.FontSize = 0F;
			this.linerPanel2.Header.ForeColor = System.Drawing.SystemColors.ControlText;
			this.linerPanel2.Header.Padding = new System.Windows.Forms.Padding(0, 0, 4, 0);
			this.linerPanel2.Header.Text = "";
			this.linerPanel2.Header.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
			this.linerPanel2.Header.Visible = false;
			this.linerPanel2.Header.Width = 150;
			this.linerPanel2.Location = new System.Drawing.Point(2, 2);
			this.linerPanel2.Name = "linerPanel2";
			this.linerPanel2.Size = new System.Drawing.Size(551, 36);
			this.linerPanel2.TabIndex = 3;
			this.linerPanel2.UnderlineColor = System.Drawing.SystemColors.ControlDark;
			this.linerPanel2.UnderlineVisible = false;
			// 
			// linerPanel4
			// 
			this.linerPanel4.AutoSize = true;
			this.linerPanel4.Controls.Add(this.btnCancel);
			this.linerPanel4.Controls.Add(this.panel3);
			this.linerPanel4.Controls.Add(this.btnOk);
			this.linerPanel4.Header.FontSize = 0F;
			this.linerPanel4.Header.ForeColor = System.Drawing.SystemColors.ControlText;
			this.linerPanel4.Header.Padding = new System.Windows.Forms.Padding(0, 0, 4, 0);
			this.linerPanel4.Header.Text = "";
			this.linerPanel4.Header.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
			this.linerPanel4.Header.Visible = false;
			this.linerPanel4.Header.Width = 150;
			this.linerPanel2.SetHorizontalDock(this.linerPanel4, Ralvero.Common.UI.LinerPanelHorizontalDock.Center);
			this.linerPanel4.Location = new System.Drawing.Point(158, 0);
			this.linerPanel4.Name = "linerPanel4";
			this.linerPanel4.Size = new System.Drawing.Size(235, 36);
			this.linerPanel4.TabIndex = 3;
			this.linerPanel4.UnderlineColor = System.Drawing.SystemColors.ControlDark;
			this.linerPanel4.UnderlineVisible = false;
			this.linerPanel2.SetVerticalDock(this.linerPanel4, Ralvero.Common.UI.LinerPanelVerticalDock.Bottom);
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
			this.linerPanel4.SetHorizontalDock(this.btnCancel, Ralvero.Common.UI.LinerPanelHorizontalDock.Left);
			this.btnCancel.Location = new System.Drawing.Point(124, 0);
			this.btnCancel.Name = "btnCancel";
			this.btnCancel.Size = new System.Drawing.Size(108, 36);
			this.btnCancel.Style = Ralvero.Common.UI.ButtonStyle.Standard;
			this.btnCancel.TabIndex = 0;
			this.btnCancel.Text = "||キャンセル||";
			this.btnCancel.UseVisualStyleBackColor = true;
			this.linerPanel4.SetVerticalDock(this.btnCancel, Ralvero.Common.UI.LinerPanelVerticalDock.Bottom);
			this.btnCancel.Click += new System.EventHandler(this.btnCancel_Click);
			// 
			// panel3
			// 
			this.linerPanel4.SetHorizontalDock(this.panel3, Ralvero.Common.UI.LinerPanelHorizontalDock.Left);
			this.panel3.Location = new System.Drawing.Point(108, 0);
			this.panel3.Name = "panel3";
			this.panel3.Size = new System.Drawing.Size(16, 36);
			this.panel3.TabIndex = 2;
			this.linerPanel4.SetVerticalDock(this.panel3, Ralvero.Common.UI.LinerPanelVerticalDock.Bottom);
			// 
			// editor
			// 
			this.editor.ConfigToCtl += new System.EventHandler(this.editor_ConfigToCtl);
			this.editor.CtlToConfig += new System.EventHandler(this.editor_CtlToConfig);
			this.editor.Validate += new System.EventHandler(this.editor_Validate);
			this.editor.AfterUpdate += new System.EventHandler(this.editor_AfterUpdate);
			// 
			// DataTypeSelectForm
			// 
			this.AutoScaleDimensions = new System.Drawing.SizeF(9F, 16F);
			this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
			this.ClientSize = new System.Drawing.Size(555, 502);
			this.Name = "DataTypeSelectForm";
			this.Text = "||サンプリングデータ選択||";
			this.Shown += new System.EventHandler(this.DataTypeSelectForm_Shown);
			this.pnlMenu.ResumeLayout(false);
			this.pnlMain.ResumeLayout(false);
			this.panel1.ResumeLayout(false);
			this.linerPanel3.ResumeLayout(false);
			this.linerPanel3.PerformLayout();
			this.linerPanel1.ResumeLayout(false);
			this.linerPanel1.PerformLayout();
			((System.ComponentModel.ISupportInitialize)(this.dgv)).EndInit();
			this.linerPanel2.ResumeLayout(false);
			this.linerPanel2.PerformLayout();
			this.linerPanel4.ResumeLayout(false);
			this.ResumeLayout(false);

        }

		#endregion
		private Panel panel1;
		private Ralvero.Common.UI.LinerPanel linerPanel1;
		private KmButton btnOk;
		private Ralvero.Common.UI.LinerPanel linerPanel2;
		private Ralvero.Common.UI.Editor editor;
		private DataGridViewTextBoxColumn clmDataType;
		private Ralvero.Common.UI.LinerPanel linerPanel3;
		private Label lblDetail;
		private KmDataGridView dgv;
		private KmCheckBox chkShowAllItem;
		private Ralvero.Common.UI.LinerPanel linerPanel4;
		private KmButton btnCancel;
		private Panel panel3;
	}
}
