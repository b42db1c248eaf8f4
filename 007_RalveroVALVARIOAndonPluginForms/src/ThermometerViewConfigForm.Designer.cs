namespace Ralvero.VALVARIO.AndonPlugin.Forms
{
	partial class ThermometerViewConfigForm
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
			this.components = new System.ComponentModel.Container();
			System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(ThermometerViewConfigForm));
			System.Windows.Forms.DataGridViewCellStyle dataGridViewCellStyle1 = new System.Windows.Forms.DataGridViewCellStyle();
			System.Windows.Forms.DataGridViewCellStyle dataGridViewCellStyle2 = new System.Windows.Forms.DataGridViewCellStyle();
			System.Windows.Forms.DataGridViewCellStyle dataGridViewCellStyle3 = new System.Windows.Forms.DataGridViewCellStyle();
			System.Windows.Forms.DataGridViewCellStyle dataGridViewCellStyle4 = new System.Windows.Forms.DataGridViewCellStyle();
			Ralvero.Common.UI.DataGridViewMouseOverCellStyle dataGridViewMouseOverCellStyle1 = new Ralvero.Common.UI.DataGridViewMouseOverCellStyle();
			Ralvero.Common.UI.DataGridViewSortOption dataGridViewSortOption1 = new Ralvero.Common.UI.DataGridViewSortOption();
			System.Windows.Forms.DataGridViewCellStyle dataGridViewCellStyle5 = new System.Windows.Forms.DataGridViewCellStyle();
			System.Windows.Forms.DataGridViewCellStyle dataGridViewCellStyle6 = new System.Windows.Forms.DataGridViewCellStyle();
			Ralvero.Common.UI.DataGridViewMouseOverCellStyle dataGridViewMouseOverCellStyle2 = new Ralvero.Common.UI.DataGridViewMouseOverCellStyle();
			Ralvero.Common.UI.DataGridViewSortOption dataGridViewSortOption2 = new Ralvero.Common.UI.DataGridViewSortOption();
			this.btnOk = new Ralvero.VALVARIO.KMLib.Controls.KmButton();
			this.btnCancel = new Ralvero.VALVARIO.KMLib.Controls.KmButton();
			this.editor = new Ralvero.Common.UI.Editor(this.components);
			this.dataGridViewTextBoxColumn1 = new System.Windows.Forms.DataGridViewTextBoxColumn();
			this.dataGridViewTextBoxColumn2 = new System.Windows.Forms.DataGridViewTextBoxColumn();
			this.dataGridViewTextBoxColumn3 = new System.Windows.Forms.DataGridViewTextBoxColumn();
			this.dataGridViewTextBoxColumn4 = new System.Windows.Forms.DataGridViewTextBoxColumn();
			this.dataGridViewTextBoxColumn5 = new System.Windows.Forms.DataGridViewTextBoxColumn();
			this.linerPanel1 = new Ralvero.Common.UI.LinerPanel();
			this.pnlHumiMinMaxArea = new Ralvero.Common.UI.LinerPanel();
			this.numHumiYAxisMax = new Ralvero.Common.UI.NumericBox();
			this.label1 = new System.Windows.Forms.Label();
			this.label2 = new System.Windows.Forms.Label();
			this.numHumiYAxisMin = new Ralvero.Common.UI.NumericBox();
			this.label3 = new System.Windows.Forms.Label();
			this.label4 = new System.Windows.Forms.Label();
			this.bolHumiGraphYAxisAuto = new Ralvero.Common.UI.BoolBox();
			this.label37 = new System.Windows.Forms.Label();
			this.labelEx6 = new System.Windows.Forms.Label();
			this.dgv = new Ralvero.VALVARIO.KMLib.Controls.KmDataGridView();
			this.clmDisplayValueName = new System.Windows.Forms.DataGridViewTextBoxColumn();
			this.clmDisplay = new Ralvero.Common.UI.DataGridViewCheckBoxExColumn();
			this.linerPanel3 = new Ralvero.Common.UI.LinerPanel();
			this.pnlTempMinMaxArea = new Ralvero.Common.UI.LinerPanel();
			this.numTempYAxisMax = new Ralvero.Common.UI.NumericBox();
			this.label5 = new System.Windows.Forms.Label();
			this.label6 = new System.Windows.Forms.Label();
			this.numTempYAxisMin = new Ralvero.Common.UI.NumericBox();
			this.label7 = new System.Windows.Forms.Label();
			this.label8 = new System.Windows.Forms.Label();
			this.bolTempGraphYAxisAuto = new Ralvero.Common.UI.BoolBox();
			this.label9 = new System.Windows.Forms.Label();
			this.label10 = new System.Windows.Forms.Label();
			this.dgvHumi = new Ralvero.VALVARIO.KMLib.Controls.KmDataGridView();
			this.clmHumiDisplayValueName = new System.Windows.Forms.DataGridViewTextBoxColumn();
			this.clmHumiDisplay = new Ralvero.Common.UI.DataGridViewCheckBoxExColumn();
			this.caption1 = new Ralvero.Common.UI.Caption();
			this.caption2 = new Ralvero.Common.UI.Caption();
			this.linerPanel2 = new Ralvero.Common.UI.LinerPanel();
			this.linerPanel4 = new Ralvero.Common.UI.LinerPanel();
			this.pnlMenu.SuspendLayout();
			this.pnlMain.SuspendLayout();
			this.linerPanel1.SuspendLayout();
			this.pnlHumiMinMaxArea.SuspendLayout();
			((System.ComponentModel.ISupportInitialize)(this.dgv)).BeginInit();
			this.linerPanel3.SuspendLayout();
			this.pnlTempMinMaxArea.SuspendLayout();
			((System.ComponentModel.ISupportInitialize)(this.dgvHumi)).BeginInit();
			this.linerPanel2.SuspendLayout();
			this.linerPanel4.SuspendLayout();
			this.SuspendLayout();
			// 
			// pnlMenu
			// 
			this.pnlMenu.Controls.Add(this.btnOk);
			this.pnlMenu.Controls.Add(this.btnCancel);
			this.pnlMenu.Location = new System.Drawing.Point(0, 363);
			this.pnlMenu.Size = new System.Drawing.Size(665, 40);
			// 
			// pnlMain
			// 
			this.pnlMain.Controls.Add(this.linerPanel2);
			this.pnlMain.Controls.Add(this.linerPanel1);
			this.pnlMain.Controls.Add(this.caption2);
			this.pnlMain.Controls.Add(this.linerPanel4);
			this.pnlMain.Controls.Add(this.linerPanel3);
			this.pnlMain.Controls.Add(this.caption1);
			this.pnlMain.Padding = new System.Windows.Forms.Padding(2);
			this.pnlMain.Size = new System.Drawing.Size(665, 355);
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
			this.btnOk.ImageAlign = System.Drawing.ContentAlignment.MiddleRight;
			this.btnOk.Location = new System.Drawing.Point(383, 2);
			this.btnOk.Name = "btnOk";
			this.btnOk.Size = new System.Drawing.Size(140, 36);
			this.btnOk.Style = Ralvero.Common.UI.ButtonStyle.Normal;
			this.btnOk.TabIndex = 0;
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
			this.btnCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleRight;
			this.btnCancel.Location = new System.Drawing.Point(523, 2);
			this.btnCancel.Name = "btnCancel";
			this.btnCancel.Size = new System.Drawing.Size(140, 36);
			this.btnCancel.Style = Ralvero.Common.UI.ButtonStyle.Normal;
			this.btnCancel.TabIndex = 1;
			this.btnCancel.Text = "||キャンセル||";
			this.btnCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText;
			this.btnCancel.UseVisualStyleBackColor = true;
			this.btnCancel.Click += new System.EventHandler(this.btnCancel_Click);
			// 
			// editor
			// 
			this.editor.ConfigToCtl += new System.EventHandler(this.editor_ConfigToCtl);
			this.editor.CtlToConfig += new System.EventHandler(this.editor_CtlToConfig);
			this.editor.Validate += new System.EventHandler(this.editor_Validate);
			// 
			// dataGridViewTextBoxColumn1
			// 
			this.dataGridViewTextBoxColumn1.HeaderText = "No";
			this.dataGridViewTextBoxColumn1.Name = "dataGridViewTextBoxColumn1";
			this.dataGridViewTextBoxColumn1.ReadOnly = true;
			this.dataGridViewTextBoxColumn1.Width = 30;
			// 
			// dataGridViewTextBoxColumn2
			// 
			this.dataGridViewTextBoxColumn2.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill;
			this.dataGridViewTextBoxColumn2.HeaderText = "||値名||";
			this.dataGridViewTextBoxColumn2.Name = "dataGridViewTextBoxColumn2";
			this.dataGridViewTextBoxColumn2.ReadOnly = true;
			this.dataGridViewTextBoxColumn2.Resizable = System.Windows.Forms.DataGridViewTriState.False;
			this.dataGridViewTextBoxColumn2.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable;
			// 
			// dataGridViewTextBoxColumn3
			// 
			this.dataGridViewTextBoxColumn3.HeaderText = "||色||";
			this.dataGridViewTextBoxColumn3.Name = "dataGridViewTextBoxColumn3";
			this.dataGridViewTextBoxColumn3.ReadOnly = true;
			this.dataGridViewTextBoxColumn3.Resizable = System.Windows.Forms.DataGridViewTriState.False;
			this.dataGridViewTextBoxColumn3.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable;
			this.dataGridViewTextBoxColumn3.Width = 60;
			// 
			// dataGridViewTextBoxColumn4
			// 
			dataGridViewCellStyle1.NullValue = "0";
			this.dataGridViewTextBoxColumn4.DefaultCellStyle = dataGridViewCellStyle1;
			this.dataGridViewTextBoxColumn4.HeaderText = "||最小||";
			this.dataGridViewTextBoxColumn4.Name = "dataGridViewTextBoxColumn4";
			this.dataGridViewTextBoxColumn4.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable;
			this.dataGridViewTextBoxColumn4.Width = 80;
			// 
			// dataGridViewTextBoxColumn5
			// 
			dataGridViewCellStyle2.NullValue = "0";
			this.dataGridViewTextBoxColumn5.DefaultCellStyle = dataGridViewCellStyle2;
			this.dataGridViewTextBoxColumn5.HeaderText = "||最大||";
			this.dataGridViewTextBoxColumn5.Name = "dataGridViewTextBoxColumn5";
			this.dataGridViewTextBoxColumn5.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable;
			this.dataGridViewTextBoxColumn5.Width = 80;
			// 
			// linerPanel1
			// 
			this.linerPanel1.Controls.Add(this.pnlHumiMinMaxArea);
			this.linerPanel1.Controls.Add(this.bolHumiGraphYAxisAuto);
			this.linerPanel1.Controls.Add(this.label37);
			this.linerPanel1.Controls.Add(this.labelEx6);
			this.linerPanel1.Dock = System.Windows.Forms.DockStyle.Top;
			this.linerPanel1.Header.FontSize = 0F;
			this.linerPanel1.Header.ForeColor = System.Drawing.SystemColors.ControlText;
			this.linerPanel1.Header.Padding = new System.Windows.Forms.Padding(0, 0, 4, 0);
			this.linerPanel1.Header.Text = "";
			this.linerPanel1.Header.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
			this.linerPanel1.Header.Visible = false;
			this.linerPanel1.Header.Width = 150;
			this.linerPanel1.Location = new System.Drawing.Point(2, 200);
			this.linerPanel1.Name = "linerPanel1";
			this.linerPanel1.Padding = new System.Windows.Forms.Padding(1);
			this.linerPanel1.Size = new System.Drawing.Size(661, 40);
			this.linerPanel1.TabIndex = 9;
			this.linerPanel1.UnderlineColor = System.Drawing.SystemColors.ControlDark;
			this.linerPanel1.UnderlineVisible = false;
			// 
			// pnlHumiMinMaxArea
			// 
			this.pnlHumiMinMaxArea.Controls.Add(this.numHumiYAxisMax);
			this.pnlHumiMinMaxArea.Controls.Add(this.label1);
			this.pnlHumiMinMaxArea.Controls.Add(this.label2);
			this.pnlHumiMinMaxArea.Controls.Add(this.numHumiYAxisMin);
			this.pnlHumiMinMaxArea.Controls.Add(this.label3);
			this.pnlHumiMinMaxArea.Controls.Add(this.label4);
			this.pnlHumiMinMaxArea.Header.FontSize = 0F;
			this.pnlHumiMinMaxArea.Header.ForeColor = System.Drawing.SystemColors.ControlText;
			this.pnlHumiMinMaxArea.Header.Padding = new System.Windows.Forms.Padding(0, 0, 4, 0);
			this.pnlHumiMinMaxArea.Header.Text = "";
			this.pnlHumiMinMaxArea.Header.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
			this.pnlHumiMinMaxArea.Header.Visible = false;
			this.pnlHumiMinMaxArea.Header.Width = 150;
			this.linerPanel1.SetHorizontalDock(this.pnlHumiMinMaxArea, Ralvero.Common.UI.LinerPanelHorizontalDock.Left);
			this.pnlHumiMinMaxArea.Location = new System.Drawing.Point(363, 1);
			this.pnlHumiMinMaxArea.Name = "pnlHumiMinMaxArea";
			this.pnlHumiMinMaxArea.Padding = new System.Windows.Forms.Padding(1);
			this.pnlHumiMinMaxArea.Size = new System.Drawing.Size(300, 38);
			this.pnlHumiMinMaxArea.TabIndex = 113;
			this.pnlHumiMinMaxArea.UnderlineColor = System.Drawing.SystemColors.ControlDark;
			this.pnlHumiMinMaxArea.UnderlineVisible = false;
			this.linerPanel1.SetVerticalDock(this.pnlHumiMinMaxArea, Ralvero.Common.UI.LinerPanelVerticalDock.Fill);
			// 
			// numHumiYAxisMax
			// 
			this.pnlHumiMinMaxArea.SetHorizontalDock(this.numHumiYAxisMax, Ralvero.Common.UI.LinerPanelHorizontalDock.Left);
			this.numHumiYAxisMax.Increment = new decimal(new int[] {
			0,
			0,
			0,
			0});
			this.numHumiYAxisMax.Location = new System.Drawing.Point(210, 5);
			this.numHumiYAxisMax.Name = "numHumiYAxisMax";
			this.numHumiYAxisMax.Size = new System.Drawing.Size(80, 28);
			this.numHumiYAxisMax.TabIndex = 34;
			this.numHumiYAxisMax.Text = "0";
			this.numHumiYAxisMax.Value = new decimal(new int[] {
			0,
			0,
			0,
			0});
			this.pnlHumiMinMaxArea.SetVerticalDock(this.numHumiYAxisMax, Ralvero.Common.UI.LinerPanelVerticalDock.Center);
			// 
			// label1
			// 
			this.label1.AutoSize = true;
			this.pnlHumiMinMaxArea.SetHorizontalDock(this.label1, Ralvero.Common.UI.LinerPanelHorizontalDock.Left);
			this.label1.Location = new System.Drawing.Point(169, 9);
			this.label1.Name = "label1";
			this.label1.Size = new System.Drawing.Size(41, 20);
			this.label1.TabIndex = 33;
			this.label1.Text = "||最大||";
			this.label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
			this.pnlHumiMinMaxArea.SetVerticalDock(this.label1, Ralvero.Common.UI.LinerPanelVerticalDock.Center);
			// 
			// label2
			// 
			this.pnlHumiMinMaxArea.SetHorizontalDock(this.label2, Ralvero.Common.UI.LinerPanelHorizontalDock.Left);
			this.label2.Location = new System.Drawing.Point(134, 1);
			this.label2.Name = "label2";
			this.label2.Size = new System.Drawing.Size(35, 36);
			this.label2.TabIndex = 36;
			this.label2.Text = "||～||";
			this.label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
			this.pnlHumiMinMaxArea.SetVerticalDock(this.label2, Ralvero.Common.UI.LinerPanelVerticalDock.Fill);
			// 
			// numHumiYAxisMin
			// 
			this.pnlHumiMinMaxArea.SetHorizontalDock(this.numHumiYAxisMin, Ralvero.Common.UI.LinerPanelHorizontalDock.Left);
			this.numHumiYAxisMin.Increment = new decimal(new int[] {
			0,
			0,
			0,
			0});
			this.numHumiYAxisMin.Location = new System.Drawing.Point(54, 5);
			this.numHumiYAxisMin.Name = "numHumiYAxisMin";
			this.numHumiYAxisMin.Size = new System.Drawing.Size(80, 28);
			this.numHumiYAxisMin.TabIndex = 35;
			this.numHumiYAxisMin.Text = "0";
			this.numHumiYAxisMin.Value = new decimal(new int[] {
			0,
			0,
			0,
			0});
			this.pnlHumiMinMaxArea.SetVerticalDock(this.numHumiYAxisMin, Ralvero.Common.UI.LinerPanelVerticalDock.Center);
			// 
			// label3
			// 
			this.label3.AutoSize = true;
			this.pnlHumiMinMaxArea.SetHorizontalDock(this.label3, Ralvero.Common.UI.LinerPanelHorizontalDock.Left);
			this.label3.Location = new System.Drawing.Point(13, 9);
			this.label3.Name = "label3";
			this.label3.Size = new System.Drawing.Size(41, 20);
			this.label3.TabIndex = 32;
			this.label3.Text = "||最小||";
			this.label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
			this.pnlHumiMinMaxArea.SetVerticalDock(this.label3, Ralvero.Common.UI.LinerPanelVerticalDock.Center);
			// 
			// label4
			// 
			this.pnlHumiMinMaxArea.SetHorizontalDock(this.label4, Ralvero.Common.UI.LinerPanelHorizontalDock.Left);
			this.label4.Location = new System.Drawing.Point(1, 1);
			this.label4.Name = "label4";
			this.label4.Size = new System.Drawing.Size(12, 36);
			this.label4.TabIndex = 31;
			this.label4.Text = "\u3000";
			this.label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
			this.pnlHumiMinMaxArea.SetVerticalDock(this.label4, Ralvero.Common.UI.LinerPanelVerticalDock.Fill);
			// 
			// bolHumiGraphYAxisAuto
			// 
			this.bolHumiGraphYAxisAuto.FalseText = "||範囲指定||";
			this.linerPanel1.SetHorizontalDock(this.bolHumiGraphYAxisAuto, Ralvero.Common.UI.LinerPanelHorizontalDock.Left);
			this.bolHumiGraphYAxisAuto.IsVertical = false;
			this.bolHumiGraphYAxisAuto.Location = new System.Drawing.Point(163, 1);
			this.bolHumiGraphYAxisAuto.Name = "bolHumiGraphYAxisAuto";
			this.bolHumiGraphYAxisAuto.ReversArrange = false;
			this.bolHumiGraphYAxisAuto.Size = new System.Drawing.Size(200, 38);
			this.bolHumiGraphYAxisAuto.Style = Ralvero.Common.UI.BoolBoxStyle.Normal;
			this.bolHumiGraphYAxisAuto.TabIndex = 2;
			this.bolHumiGraphYAxisAuto.TrueText = "||オート||";
			this.bolHumiGraphYAxisAuto.Value = true;
			this.linerPanel1.SetVerticalDock(this.bolHumiGraphYAxisAuto, Ralvero.Common.UI.LinerPanelVerticalDock.Fill);
			this.bolHumiGraphYAxisAuto.ValueChanged += new System.EventHandler(this.ctrl_Change);
			// 
			// label37
			// 
			this.linerPanel1.SetHorizontalDock(this.label37, Ralvero.Common.UI.LinerPanelHorizontalDock.Left);
			this.label37.Location = new System.Drawing.Point(151, 1);
			this.label37.Name = "label37";
			this.label37.Size = new System.Drawing.Size(12, 38);
			this.label37.TabIndex = 31;
			this.label37.Text = "\u3000";
			this.label37.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
			this.linerPanel1.SetVerticalDock(this.label37, Ralvero.Common.UI.LinerPanelVerticalDock.Fill);
			// 
			// labelEx6
			// 
			this.linerPanel1.SetHorizontalDock(this.labelEx6, Ralvero.Common.UI.LinerPanelHorizontalDock.Left);
			this.labelEx6.Location = new System.Drawing.Point(1, 1);
			this.labelEx6.Name = "labelEx6";
			this.labelEx6.Size = new System.Drawing.Size(150, 38);
			this.labelEx6.TabIndex = 1;
			this.labelEx6.Text = "||グラフY軸||";
			this.labelEx6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
			this.linerPanel1.SetVerticalDock(this.labelEx6, Ralvero.Common.UI.LinerPanelVerticalDock.Fill);
			// 
			// dgv
			// 
			this.dgv.AllowUserToAddRows = false;
			this.dgv.AllowUserToDeleteRows = false;
			this.dgv.AllowUserToResizeColumns = false;
			this.dgv.AllowUserToResizeRows = false;
			this.dgv.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCells;
			this.dgv.BorderColor = System.Drawing.SystemColors.ControlDarkDark;
			this.dgv.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableWithoutHeaderText;
			dataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter;
			dataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Control;
			dataGridViewCellStyle3.Font = new System.Drawing.Font("Meiryo UI", 11.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
			dataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.WindowText;
			dataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight;
			dataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText;
			dataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.True;
			this.dgv.ColumnHeadersDefaultCellStyle = dataGridViewCellStyle3;
			this.dgv.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize;
			this.dgv.Columns.AddRange(new System.Windows.Forms.DataGridViewColumn[] {
			this.clmDisplayValueName,
			this.clmDisplay});
			dataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft;
			dataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Window;
			dataGridViewCellStyle4.Font = new System.Drawing.Font("Meiryo UI", 11.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
			dataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.ControlText;
			dataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.ControlText;
			dataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.ControlText;
			dataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.False;
			this.dgv.DefaultCellStyle = dataGridViewCellStyle4;
			this.dgv.DoubleBuffered = true;
			this.dgv.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter;
			this.dgv.Font = new System.Drawing.Font("Meiryo UI", 11.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
			this.dgv.HideSelection = false;
			this.linerPanel4.SetHorizontalDock(this.dgv, Ralvero.Common.UI.LinerPanelHorizontalDock.Left);
			this.dgv.Location = new System.Drawing.Point(1, 1);
			dataGridViewMouseOverCellStyle1.BackColor = System.Drawing.Color.Empty;
			dataGridViewMouseOverCellStyle1.ColumnFrozenIgnore = false;
			dataGridViewMouseOverCellStyle1.ForeColor = System.Drawing.Color.Empty;
			dataGridViewMouseOverCellStyle1.RowFrozenIgnore = true;
			dataGridViewMouseOverCellStyle1.SelectionBackColor = System.Drawing.Color.Empty;
			dataGridViewMouseOverCellStyle1.SelectionForeColor = System.Drawing.Color.Empty;
			dataGridViewMouseOverCellStyle1.Target = Ralvero.Common.UI.DataGridViewMouseOverCellStyleTarget.Cell;
			this.dgv.MouseOverCellStyle = dataGridViewMouseOverCellStyle1;
			this.dgv.MultiSelect = false;
			this.dgv.Name = "dgv";
			this.dgv.ReadOnlyCellSkip = false;
			this.dgv.RowHeadersVisible = false;
			this.dgv.ScrollBars = System.Windows.Forms.ScrollBars.Vertical;
			this.dgv.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect;
			this.dgv.ShowCellErrors = false;
			this.dgv.ShowEditingIcon = false;
			this.dgv.ShowRowErrors = false;
			this.dgv.Size = new System.Drawing.Size(400, 96);
			dataGridViewSortOption1.ValueEmptyIsLast = false;
			this.dgv.SortOption = dataGridViewSortOption1;
			this.dgv.TabIndex = 113;
			this.dgv.UseEditMenu = false;
			this.linerPanel4.SetVerticalDock(this.dgv, Ralvero.Common.UI.LinerPanelVerticalDock.Fill);
			this.dgv.VisualStyle = Ralvero.VALVARIO.KMLib.Controls.DataGridViewVisualStyle.Simple;
			this.dgv.CellValueChanged += new System.Windows.Forms.DataGridViewCellEventHandler(this.dgv_CellValueChanged);
			this.dgv.SelectionChanged += new System.EventHandler(this.dgv_SelectionChanged);
			// 
			// clmDisplayValueName
			// 
			this.clmDisplayValueName.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill;
			this.clmDisplayValueName.HeaderText = "||値名||";
			this.clmDisplayValueName.Name = "clmDisplayValueName";
			this.clmDisplayValueName.ReadOnly = true;
			this.clmDisplayValueName.Resizable = System.Windows.Forms.DataGridViewTriState.False;
			this.clmDisplayValueName.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable;
			// 
			// clmDisplay
			// 
			this.clmDisplay.HeaderText = "||表示||";
			this.clmDisplay.Name = "clmDisplay";
			this.clmDisplay.Width = 70;
			// 
			// linerPanel3
			// 
			this.linerPanel3.Controls.Add(this.pnlTempMinMaxArea);
			this.linerPanel3.Controls.Add(this.bolTempGraphYAxisAuto);
			this.linerPanel3.Controls.Add(this.label9);
			this.linerPanel3.Controls.Add(this.label10);
			this.linerPanel3.Dock = System.Windows.Forms.DockStyle.Top;
			this.linerPanel3.Header.FontSize = 0F;
			this.linerPanel3.Header.ForeColor = System.Drawing.SystemColors.ControlText;
			this.linerPanel3.Header.Padding = new System.Windows.Forms.Padding(0, 0, 4, 0);
			this.linerPanel3.Header.Text = "";
			this.linerPanel3.Header.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
			this.linerPanel3.Header.Visible = false;
			this.linerPanel3.Header.Width = 150;
			this.linerPanel3.Location = new System.Drawing.Point(2, 32);
			this.linerPanel3.Name = "linerPanel3";
			this.linerPanel3.Padding = new System.Windows.Forms.Padding(1);
			this.linerPanel3.Size = new System.Drawing.Size(661, 40);
			this.linerPanel3.TabIndex = 114;
			this.linerPanel3.UnderlineColor = System.Drawing.SystemColors.ControlDark;
			this.linerPanel3.UnderlineVisible = false;
			// 
			// pnlTempMinMaxArea
			// 
			this.pnlTempMinMaxArea.Controls.Add(this.numTempYAxisMax);
			this.pnlTempMinMaxArea.Controls.Add(this.label5);
			this.pnlTempMinMaxArea.Controls.Add(this.label6);
			this.pnlTempMinMaxArea.Controls.Add(this.numTempYAxisMin);
			this.pnlTempMinMaxArea.Controls.Add(this.label7);
			this.pnlTempMinMaxArea.Controls.Add(this.label8);
			this.pnlTempMinMaxArea.Header.FontSize = 0F;
			this.pnlTempMinMaxArea.Header.ForeColor = System.Drawing.SystemColors.ControlText;
			this.pnlTempMinMaxArea.Header.Padding = new System.Windows.Forms.Padding(0, 0, 4, 0);
			this.pnlTempMinMaxArea.Header.Text = "";
			this.pnlTempMinMaxArea.Header.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
			this.pnlTempMinMaxArea.Header.Visible = false;
			this.pnlTempMinMaxArea.Header.Width = 150;
			this.linerPanel3.SetHorizontalDock(this.pnlTempMinMaxArea, Ralvero.Common.UI.LinerPanelHorizontalDock.Left);
			this.pnlTempMinMaxArea.Location = new System.Drawing.Point(363, 1);
			this.pnlTempMinMaxArea.Name = "pnlTempMinMaxArea";
			this.pnlTempMinMaxArea.Padding = new System.Windows.Forms.Padding(1);
			this.pnlTempMinMaxArea.Size = new System.Drawing.Size(300, 38);
			this.pnlTempMinMaxArea.TabIndex = 113;
			this.pnlTempMinMaxArea.UnderlineColor = System.Drawing.SystemColors.ControlDark;
			this.pnlTempMinMaxArea.UnderlineVisible = false;
			this.linerPanel3.SetVerticalDock(this.pnlTempMinMaxArea, Ralvero.Common.UI.LinerPanelVerticalDock.Fill);
			// 
			// numTempYAxisMax
			// 
			this.pnlTempMinMaxArea.SetHorizontalDock(this.numTempYAxisMax, Ralvero.Common.UI.LinerPanelHorizontalDock.Left);
			this.numTempYAxisMax.Increment = new decimal(new int[] {
			0,
			0,
			0,
			0});
			this.numTempYAxisMax.Location = new System.Drawing.Point(210, 5);
			this.numTempYAxisMax.Name = "numTempYAxisMax";
			this.numTempYAxisMax.Size = new System.Drawing.Size(80, 28);
			this.numTempYAxisMax.TabIndex = 34;
			this.numTempYAxisMax.Text = "0";
			this.numTempYAxisMax.Value = new decimal(new int[] {
			0,
			0,
			0,
			0});
			this.pnlTempMinMaxArea.SetVerticalDock(this.numTempYAxisMax, Ralvero.Common.UI.LinerPanelVerticalDock.Center);
			// 
			// label5
			// 
			this.label5.AutoSize = true;
			this.pnlTempMinMaxArea.SetHorizontalDock(this.label5, Ralvero.Common.UI.LinerPanelHorizontalDock.Left);
			this.label5.Location = new System.Drawing.Point(169, 9);
			this.label5.Name = "label5";
			this.label5.Size = new System.Drawing.Size(41, 20);
			this.label5.TabIndex = 33;
			this.label5.Text = "||最大||";
			this.label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
			this.pnlTempMinMaxArea.SetVerticalDock(this.label5, Ralvero.Common.UI.LinerPanelVerticalDock.Center);
			// 
			// label6
			// 
			this.pnlTempMinMaxArea.SetHorizontalDock(this.label6, Ralvero.Common.UI.LinerPanelHorizontalDock.Left);
			this.label6.Location = new System.Drawing.Point(134, 1);
			this.label6.Name = "label6";
			this.label6.Size = new System.Drawing.Size(35, 36);
			this.label6.TabIndex = 36;
			this.label6.Text = "||～||";
			this.label6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
			this.pnlTempMinMaxArea.SetVerticalDock(this.label6, Ralvero.Common.UI.LinerPanelVerticalDock.Fill);
			// 
			// numTempYAxisMin
			// 
			this.pnlTempMinMaxArea.SetHorizontalDock(this.numTempYAxisMin, Ralvero.Common.UI.LinerPanelHorizontalDock.Left);
			this.numTempYAxisMin.Increment = new decimal(new int[] {
			0,
			0,
			0,
			0});
			this.numTempYAxisMin.Location = new System.Drawing.Point(54, 5);
			this.numTempYAxisMin.Name = "numTempYAxisMin";
			this.numTempYAxisMin.Size = new System.Drawing.Size(80, 28);
			this.numTempYAxisMin.TabIndex = 35;
			this.numTempYAxisMin.Text = "0";
			this.numTempYAxisMin.Value = new decimal(new int[] {
			0,
			0,
			0,
			0});
			this.pnlTempMinMaxArea.SetVerticalDock(this.numTempYAxisMin, Ralvero.Common.UI.LinerPanelVerticalDock.Center);
			// 
			// label7
			// 
			this.label7.AutoSize = true;
			this.pnlTempMinMaxArea.SetHorizontalDock(this.label7, Ralvero.Common.UI.LinerPanelHorizontalDock.Left);
			this.label7.Location = new System.Drawing.Point(13, 9);
			this.label7.Name = "label7";
			this.label7.Size = new System.Drawing.Size(41, 20);
			this.label7.TabIndex = 32;
			this.label7.Text = "||最小||";
			this.label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
			this.pnlTempMinMaxArea.SetVerticalDock(this.label7, Ralvero.Common.UI.LinerPanelVerticalDock.Center);
			// 
			// label8
			// 
			this.pnlTempMinMaxArea.SetHorizontalDock(this.label8, Ralvero.Common.UI.LinerPanelHorizontalDock.Left);
			this.label8.Location = new System.Drawing.Point(1, 1);
			this.label8.Name = "label8";
			this.label8.Size = new System.Drawing.Size(12, 36);
			this.label8.TabIndex = 31;
			this.label8.Text = "\u3000";
			this.label8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
			this.pnlTempMinMaxArea.SetVerticalDock(this.label8, Ralvero.Common.UI.LinerPanelVerticalDock.Fill);
			// 
			// bolTempGraphYAxisAuto
			// 
			this.bolTempGraphYAxisAuto.FalseText = "||範囲指定||";
			this.linerPanel3.SetHorizontalDock(this.bolTempGraphYAxisAuto, Ralvero.Common.UI.LinerPanelHorizontalDock.Left);
			this.bolTempGraphYAxisAuto.IsVertical = false;
			this.bolTempGraphYAxisAuto.Location = new System.Drawing.Point(163, 1);
			this.bolTempGraphYAxisAuto.Name = "bolTempGraphYAxisAuto";
			this.bolTempGraphYAxisAuto.ReversArrange = false;
			this.bolTempGraphYAxisAuto.Size = new System.Drawing.Size(200, 38);
			this.bolTempGraphYAxisAuto.Style = Ralvero.Common.UI.BoolBoxStyle.Normal;
			this.bolTempGraphYAxisAuto.TabIndex = 2;
			this.bolTempGraphYAxisAuto.TrueText = "||オート||";
			this.bolTempGraphYAxisAuto.Value = true;
			this.linerPanel3.SetVerticalDock(this.bolTempGraphYAxisAuto, Ralvero.Common.UI.LinerPanelVerticalDock.Fill);
			this.bolTempGraphYAxisAuto.ValueChanged += new System.EventHandler(this.ctrl_Change);
			// 
			// label9
			// 
			this.linerPanel3.SetHorizontalDock(this.label9, Ralvero.Common.UI.LinerPanelHorizontalDock.Left);
			this.label9.Location = new System.Drawing.Point(151, 1);
			this.label9.Name = "label9";
			this.label9.Size = new System.Drawing.Size(12, 38);
			this.label9.TabIndex = 31;
			this.label9.Text = "\u3000";
			this.label9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
			this.linerPanel3.SetVerticalDock(this.label9, Ralvero.Common.UI.LinerPanelVerticalDock.Fill);
			// 
			// label10
			// 
			this.linerPanel3.SetHorizontalDock(this.label10, Ralvero.Common.UI.LinerPanelHorizontalDock.Left);
			this.label10.Location = new System.Drawing.Point(1, 1);
			this.label10.Name = "label10";
			this.label10.Size = new System.Drawing.Size(150, 38);
			this.label10.TabIndex = 1;
			this.label10.Text = "||グラフY軸||";
			this.label10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
			this.linerPanel3.SetVerticalDock(this.label10, Ralvero.Common.UI.LinerPanelVerticalDock.Fill);
			// 
			// dgvHumi
			// 
			this.dgvHumi.AllowUserToAddRows = false;
			this.dgvHumi.AllowUserToDeleteRows = false;
			this.dgvHumi.AllowUserToResizeColumns = false;
			this.dgvHumi.AllowUserToResizeRows = false;
			this.dgvHumi.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCells;
			this.dgvHumi.BorderColor = System.Drawing.SystemColors.ControlDarkDark;
			this.dgvHumi.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableWithoutHeaderText;
			dataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter;
			dataGridViewCellStyle5.BackColor = System.Drawing.SystemColors.Control;
			dataGridViewCellStyle5.Font = new System.Drawing.Font("Meiryo UI", 11.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
			dataGridViewCellStyle5.ForeColor = System.Drawing.SystemColors.WindowText;
			dataGridViewCellStyle5.SelectionBackColor = System.Drawing.SystemColors.Highlight;
			dataGridViewCellStyle5.SelectionForeColor = System.Drawing.SystemColors.HighlightText;
			dataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.True;
			this.dgvHumi.ColumnHeadersDefaultCellStyle = dataGridViewCellStyle5;
			this.dgvHumi.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize;
			this.dgvHumi.Columns.AddRange(new System.Windows.Forms.DataGridViewColumn[] {
			this.clmHumiDisplayValueName,
			this.clmHumiDisplay});
			dataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft;
			dataGridViewCellStyle6.BackColor = System.Drawing.SystemColors.Window;
			dataGridViewCellStyle6.Font = new System.Drawing.Font("Meiryo UI", 11.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
			dataGridViewCellStyle6.ForeColor = System.Drawing.SystemColors.ControlText;
			dataGridViewCellStyle6.SelectionBackColor = System.Drawing.SystemColors.ControlText;
			dataGridViewCellStyle6.SelectionForeColor = System.Drawing.SystemColors.ControlText;
			dataGridViewCellStyle6.WrapMode = System.Windows.Forms.DataGridViewTriState.False;
			this.dgvHumi.DefaultCellStyle = dataGridViewCellStyle6;
			this.dgvHumi.DoubleBuffered = true;
			this.dgvHumi.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter;
			this.dgvHumi.Font = new System.Drawing.Font("Meiryo UI", 11.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
			this.dgvHumi.HideSelection = false;
			this.linerPanel2.SetHorizontalDock(this.dgvHumi, Ralvero.Common.UI.LinerPanelHorizontalDock.Left);
			this.dgvHumi.Location = new System.Drawing.Point(1, 1);
			dataGridViewMouseOverCellStyle2.BackColor = System.Drawing.Color.Empty;
			dataGridViewMouseOverCellStyle2.ColumnFrozenIgnore = false;
			dataGridViewMouseOverCellStyle2.ForeColor = System.Drawing.Color.Empty;
			dataGridViewMouseOverCellStyle2.RowFrozenIgnore = true;
			dataGridViewMouseOverCellStyle2.SelectionBackColor = System.Drawing.Color.Empty;
			dataGridViewMouseOverCellStyle2.SelectionForeColor = System.Drawing.Color.Empty;
			dataGridViewMouseOverCellStyle2.Target = Ralvero.Common.UI.DataGridViewMouseOverCellStyleTarget.Cell;
			this.dgvHumi.MouseOverCellStyle = dataGridViewMouseOverCellStyle2;
			this.dgvHumi.MultiSelect = false;
			this.dgvHumi.Name = "dgvHumi";
			this.dgvHumi.ReadOnlyCellSkip = false;
			this.dgvHumi.RowHeadersVisible = false;
			this.dgvHumi.ScrollBars = System.Windows.Forms.ScrollBars.Vertical;
			this.dgvHumi.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect;
			this.dgvHumi.ShowCellErrors = false;
			this.dgvHumi.ShowEditingIcon = false;
			this.dgvHumi.ShowRowErrors = false;
			this.dgvHumi.Size = new System.Drawing.Size(400, 98);
			dataGridViewSortOption2.ValueEmptyIsLast = false;
			this.dgvHumi.SortOption = dataGridViewSortOption2;
			this.dgvHumi.TabIndex = 115;
			this.dgvHumi.UseEditMenu = false;
			this.linerPanel2.SetVerticalDock(this.dgvHumi, Ralvero.Common.UI.LinerPanelVerticalDock.Fill);
			this.dgvHumi.VisualStyle = Ralvero.VALVARIO.KMLib.Controls.DataGridViewVisualStyle.Simple;
			this.dgvHumi.CellValueChanged += new System.Windows.Forms.DataGridViewCellEventHandler(this.dgv_CellValueChanged);
			this.dgvHumi.SelectionChanged += new System.EventHandler(this.dgv_SelectionChanged);
			// 
			// clmHumiDisplayValueName
			// 
			this.clmHumiDisplayValueName.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill;
			this.clmHumiDisplayValueName.HeaderText = "||値名||";
			this.clmHumiDisplayValueName.Name = "clmHumiDisplayValueName";
			this.clmHumiDisplayValueName.ReadOnly = true;
			this.clmHumiDisplayValueName.Resizable = System.Windows.Forms.DataGridViewTriState.False;
			this.clmHumiDisplayValueName.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable;
			// 
			// clmHumiDisplay
			// 
			this.clmHumiDisplay.HeaderText = "||表示||";
			this.clmHumiDisplay.Name = "clmHumiDisplay";
			this.clmHumiDisplay.Width = 70;
			// 
			// caption1
			// 
			this.caption1.CaptionBackColor = System.Drawing.Color.Empty;
			this.caption1.Dock = System.Windows.Forms.DockStyle.Top;
			this.caption1.Location = new System.Drawing.Point(2, 2);
			this.caption1.Name = "caption1";
			this.caption1.Size = new System.Drawing.Size(661, 30);
			this.caption1.Style = Ralvero.Common.UI.CaptionStyle.Normal;
			this.caption1.TabIndex = 116;
			this.caption1.TabStop = false;
			this.caption1.Text = "||温度グラフ||";
			// 
			// caption2
			// 
			this.caption2.CaptionBackColor = System.Drawing.Color.Empty;
			this.caption2.Dock = System.Windows.Forms.DockStyle.Top;
			this.caption2.Location = new System.Drawing.Point(2, 170);
			this.caption2.Name = "caption2";
			this.caption2.Size = new System.Drawing.Size(661, 30);
			this.caption2.Style = Ralvero.Common.UI.CaptionStyle.Normal;
			this.caption2.TabIndex = 117;
			this.caption2.TabStop = false;
			this.caption2.Text = "||湿度グラフ||";
			// 
			// linerPanel2
			// 
			this.linerPanel2.Controls.Add(this.dgvHumi);
			this.linerPanel2.Dock = System.Windows.Forms.DockStyle.Top;
			this.linerPanel2.Header.FontSize = 0F;
			this.linerPanel2.Header.ForeColor = System.Drawing.SystemColors.ControlText;
			this.linerPanel2.Header.Padding = new System.Windows.Forms.Padding(0, 0, 4, 0);
			this.linerPanel2.Header.Text = "";
			this.linerPanel2.Header.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
			this.linerPanel2.Header.Visible = false;
			this.linerPanel2.Header.Width = 150;
			this.linerPanel2.Location = new System.Drawing.Point(2, 240);
			this.linerPanel2.Name = "linerPanel2";
			this.linerPanel2.Padding = new System.Windows.Forms.Padding(1);
			this.linerPanel2.Size = new System.Drawing.Size(661, 100);
			this.linerPanel2.TabIndex = 118;
			this.linerPanel2.UnderlineColor = System.Drawing.SystemColors.ControlDark;
			this.linerPanel2.UnderlineVisible = false;
			// 
			// linerPanel4
			// 
			this.linerPanel4.Controls.Add(this.dgv);
			this.linerPanel4.Dock = System.Windows.Forms.DockStyle.Top;
			this.linerPanel4.Header.FontSize = 0F;
			this.linerPanel4.Header.ForeColor = System.Drawing.SystemColors.ControlText;
			this.linerPanel4.Header.Padding = new System.Windows.Forms.Padding(0, 0, 4, 0);
			this.linerPanel4.Header.Text = "";
			this.linerPanel4.Header.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
			this.linerPanel4.Header.Visible = false;
			this.linerPanel4.Header.Width = 150;
			this.linerPanel4.Location = new System.Drawing.Point(2, 72);
			this.linerPanel4.Name = "linerPanel4";
			this.linerPanel4.Padding = new System.Windows.Forms.Padding(1);
			this.linerPanel4.Size = new System.Drawing.Size(661, 98);
			this.linerPanel4.TabIndex = 119;
			this.linerPanel4.UnderlineColor = System.Drawing.SystemColors.ControlDark;
			this.linerPanel4.UnderlineVisible = false;
			// 
			// ThermometerViewConfigForm
			// 
			this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None;
			this.ClientSize = new System.Drawing.Size(665, 403);
			this.Font = new System.Drawing.Font("Meiryo UI", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
			this.Name = "ThermometerViewConfigForm";
			this.Text = "||表示値設定||";
			this.Load += new System.EventHandler(this.ThermometerViewConfigForm_Load);
			this.pnlMenu.ResumeLayout(false);
			this.pnlMain.ResumeLayout(false);
			this.linerPanel1.ResumeLayout(false);
			this.pnlHumiMinMaxArea.ResumeLayout(false);
			this.pnlHumiMinMaxArea.PerformLayout();
			((System.ComponentModel.ISupportInitialize)(this.dgv)).EndInit();
			this.linerPanel3.ResumeLayout(false);
			this.pnlTempMinMaxArea.ResumeLayout(false);
			this.pnlTempMinMaxArea.PerformLayout();
			((System.ComponentModel.ISupportInitialize)(this.dgvHumi)).EndInit();
			this.linerPanel2.ResumeLayout(false);
			this.linerPanel4.ResumeLayout(false);
			this.ResumeLayout(false);
		}

		#endregion

		private Ralvero.VALVARIO.KMLib.Controls.KmButton btnOk;
		private Ralvero.VALVARIO.KMLib.Controls.KmButton btnCancel;
		private System.Windows.Forms.DataGridViewTextBoxColumn dataGridViewTextBoxColumn1;
		private System.Windows.Forms.DataGridViewTextBoxColumn dataGridViewTextBoxColumn2;
		private System.Windows.Forms.DataGridViewTextBoxColumn dataGridViewTextBoxColumn3;
		private System.Windows.Forms.DataGridViewTextBoxColumn dataGridViewTextBoxColumn4;
		private System.Windows.Forms.DataGridViewTextBoxColumn dataGridViewTextBoxColumn5;
		private Ralvero.Common.UI.Editor editor;
		private Ralvero.Common.UI.LinerPanel linerPanel1;
		private Ralvero.Common.UI.BoolBox bolHumiGraphYAxisAuto;
		private System.Windows.Forms.Label label37;
		private System.Windows.Forms.Label labelEx6;
		private Ralvero.VALVARIO.KMLib.Controls.KmDataGridView dgv;
		private System.Windows.Forms.DataGridViewTextBoxColumn clmDisplayValueName;
		private Ralvero.Common.UI.DataGridViewCheckBoxExColumn clmDisplay;
		private Ralvero.Common.UI.LinerPanel pnlHumiMinMaxArea;
		private Ralvero.Common.UI.NumericBox numHumiYAxisMax;
		private System.Windows.Forms.Label label1;
		private System.Windows.Forms.Label label2;
		private Ralvero.Common.UI.NumericBox numHumiYAxisMin;
		private System.Windows.Forms.Label label3;
		private System.Windows.Forms.Label label4;
		private Ralvero.Common.UI.LinerPanel linerPanel3;
		private Ralvero.Common.UI.LinerPanel pnlTempMinMaxArea;
		private Ralvero.Common.UI.NumericBox numTempYAxisMax;
		private System.Windows.Forms.Label label5;
		private System.Windows.Forms.Label label6;
		private Ralvero.Common.UI.NumericBox numTempYAxisMin;
		private System.Windows.Forms.Label label7;
		private System.Windows.Forms.Label label8;
		private Ralvero.Common.UI.BoolBox bolTempGraphYAxisAuto;
		private System.Windows.Forms.Label label9;
		private System.Windows.Forms.Label label10;
		private Ralvero.VALVARIO.KMLib.Controls.KmDataGridView dgvHumi;
		private System.Windows.Forms.DataGridViewTextBoxColumn clmHumiDisplayValueName;
		private Ralvero.Common.UI.DataGridViewCheckBoxExColumn clmHumiDisplay;
		private Ralvero.Common.UI.Caption caption2;
		private Ralvero.Common.UI.Caption caption1;
		private Ralvero.Common.UI.LinerPanel linerPanel4;
		private Ralvero.Common.UI.LinerPanel linerPanel2;
	}
}
