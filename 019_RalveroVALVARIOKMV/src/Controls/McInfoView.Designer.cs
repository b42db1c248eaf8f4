namespace Ralvero.VALVARIO.KMV.Controls
{
	partial class McInfoView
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
			System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(McInfoView));
			this.pnlMenu = new System.Windows.Forms.Panel();
			this.btnClmSelect = new Ralvero.VALVARIO.KMLib.Controls.KmButton();
			this.btnOutpuExcel = new Ralvero.VALVARIO.KMLib.Controls.KmButton();
			this.btnMcSelect = new Ralvero.VALVARIO.KMLib.Controls.KmButton();
			this.infoCtrl = new Ralvero.VALVARIO.KMLib.Controls.McInfoGrid();
			this.outputShortcutFileCtrl = new Ralvero.VALVARIO.KMLib.Controls.OutputShortcutFileCtrl();
			this.pnlMenu.SuspendLayout();
			this.SuspendLayout();
			// 
			// pnlMenu
			// 
			this.pnlMenu.Controls.Add(this.btnClmSelect);
			this.pnlMenu.Controls.Add(this.btnOutpuExcel);
			this.pnlMenu.Controls.Add(this.outputShortcutFileCtrl);
			this.pnlMenu.Controls.Add(this.btnMcSelect);
			this.pnlMenu.Dock = System.Windows.Forms.DockStyle.Top;
			this.pnlMenu.Location = new System.Drawing.Point(0, 0);
			this.pnlMenu.Name = "pnlMenu";
			this.pnlMenu.Size = new System.Drawing.Size(1086, 34);
			this.pnlMenu.TabIndex = 11;
			// 
			// btnClmSelect
			// 
			this.btnClmSelect.AutoSize = true;
			this.btnClmSelect.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink;
			this.btnClmSelect.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("btnClmSelect.BackgroundImage")));
			this.btnClmSelect.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch;
			this.btnClmSelect.BackgroundSize = 0;
			this.btnClmSelect.DisabledImage = null;
			this.btnClmSelect.Dock = System.Windows.Forms.DockStyle.Left;
			this.btnClmSelect.EnabledImage = null;
			this.btnClmSelect.FillColor = System.Drawing.Color.Transparent;
			this.btnClmSelect.FillColor2 = System.Drawing.Color.Transparent;
			this.btnClmSelect.Font = new System.Drawing.Font("Microsoft Sans Serif", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
			this.btnClmSelect.Image = global::Ralvero.VALVARIO.KMV.Properties.Resources.Select20;
			this.btnClmSelect.ImageAlign = System.Drawing.ContentAlignment.MiddleRight;
			this.btnClmSelect.Location = new System.Drawing.Point(347, 0);
			this.btnClmSelect.Name = "btnClmSelect";
			this.btnClmSelect.Padding = new System.Windows.Forms.Padding(10, 0, 10, 0);
			this.btnClmSelect.Size = new System.Drawing.Size(159, 34);
			this.btnClmSelect.Style = default(Ralvero.Common.UI.ButtonStyle);
			this.btnClmSelect.TabIndex = 4;
			this.btnClmSelect.Text = "||列表示設定||";
			this.btnClmSelect.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText;
			this.btnClmSelect.UseVisualStyleBackColor = true;
			this.btnClmSelect.Click += new System.EventHandler(this.btnClmSelect_Click);
			// 
			// btnOutpuExcel
			// 
			this.btnOutpuExcel.AutoSize = true;
			this.btnOutpuExcel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink;
			this.btnOutpuExcel.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("btnOutpuExcel.BackgroundImage")));
			this.btnOutpuExcel.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch;
			this.btnOutpuExcel.BackgroundSize = 0;
			this.btnOutpuExcel.DisabledImage = null;
			this.btnOutpuExcel.Dock = System.Windows.Forms.DockStyle.Left;
			this.btnOutpuExcel.EnabledImage = null;
			this.btnOutpuExcel.FillColor = System.Drawing.Color.Transparent;
			this.btnOutpuExcel.FillColor2 = System.Drawing.Color.Transparent;
			this.btnOutpuExcel.Font = new System.Drawing.Font("Microsoft Sans Serif", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			this.btnOutpuExcel.Image = global::Ralvero.VALVARIO.KMV.Properties.Resources.Excel20;
			this.btnOutpuExcel.ImageAlign = System.Drawing.ContentAlignment.MiddleRight;
			this.btnOutpuExcel.Location = new System.Drawing.Point(183, 0);
			this.btnOutpuExcel.Margin = new System.Windows.Forms.Padding(5);
			this.btnOutpuExcel.Name = "btnOutpuExcel";
			this.btnOutpuExcel.Padding = new System.Windows.Forms.Padding(10, 0, 10, 0);
			this.btnOutpuExcel.Size = new System.Drawing.Size(164, 34);
			this.btnOutpuExcel.Style = default(Ralvero.Common.UI.ButtonStyle);
			this.btnOutpuExcel.TabIndex = 2;
			this.btnOutpuExcel.Text = "||EXCEL出力||";
			this.btnOutpuExcel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText;
			this.btnOutpuExcel.UseVisualStyleBackColor = true;
			this.btnOutpuExcel.Click += new System.EventHandler(this.btnOutpuExcel_Click);
			// 
			// btnMcSelect
			// 
			this.btnMcSelect.AutoSize = true;
			this.btnMcSelect.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink;
			this.btnMcSelect.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("btnMcSelect.BackgroundImage")));
			this.btnMcSelect.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch;
			this.btnMcSelect.BackgroundSize = 0;
			this.btnMcSelect.DisabledImage = null;
			this.btnMcSelect.Dock = System.Windows.Forms.DockStyle.Left;
			this.btnMcSelect.EnabledImage = null;
			this.btnMcSelect.FillColor = System.Drawing.Color.Transparent;
			this.btnMcSelect.FillColor2 = System.Drawing.Color.Transparent;
			this.btnMcSelect.Font = new System.Drawing.Font("Microsoft Sans Serif", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
			this.btnMcSelect.Image = global::Ralvero.VALVARIO.KMV.Properties.Resources.Select20;
			this.btnMcSelect.ImageAlign = System.Drawing.ContentAlignment.MiddleRight;
			this.btnMcSelect.Location = new System.Drawing.Point(0, 0);
			this.btnMcSelect.Name = "btnMcSelect";
			this.btnMcSelect.Padding = new System.Windows.Forms.Padding(10, 0, 10, 0);
			this.btnMcSelect.Size = new System.Drawing.Size(143, 34);
			this.btnMcSelect.Style = default(Ralvero.Common.UI.ButtonStyle);
			this.btnMcSelect.TabIndex = 3;
			this.btnMcSelect.Text = "||設備選択||";
			this.btnMcSelect.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText;
			this.btnMcSelect.UseVisualStyleBackColor = true;
			this.btnMcSelect.Click += new System.EventHandler(this.btnMcSelect_Click);
			// 
			// infoCtrl
			// 
			this.infoCtrl.AggData = null;
			this.infoCtrl.AutoSizeEnabled = false;
			this.infoCtrl.CellDoubleClickAction = null;
			this.infoCtrl.Dock = System.Windows.Forms.DockStyle.Fill;
			this.infoCtrl.Font = new System.Drawing.Font("Meiryo UI", 10.2F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
			this.infoCtrl.IsTransferredMcData = false;
			this.infoCtrl.Location = new System.Drawing.Point(0, 34);
			this.infoCtrl.Margin = new System.Windows.Forms.Padding(15, 14, 15, 14);
			this.infoCtrl.Name = "infoCtrl";
			this.infoCtrl.OperationRateThreshold = new GalleVio.OperationRates.OperationRateThreshold();
			this.infoCtrl.Size = new System.Drawing.Size(1086, 481);
			this.infoCtrl.TabIndex = 12;
			// 
			// outputShortcutFileCtrl
			// 
			this.outputShortcutFileCtrl.Dock = System.Windows.Forms.DockStyle.Left;
			this.outputShortcutFileCtrl.FlatButtonEnabled = false;
			this.outputShortcutFileCtrl.Location = new System.Drawing.Point(143, 0);
			this.outputShortcutFileCtrl.Name = "outputShortcutFileCtrl";
			this.outputShortcutFileCtrl.Size = new System.Drawing.Size(40, 34);
			this.outputShortcutFileCtrl.TabIndex = 11;
			this.outputShortcutFileCtrl.OutputShortcut += new System.EventHandler(this.outputShortcutFileCtrl_OutputShortcut);
			// 
			// McInfoView
			// 
			this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None;
			this.Controls.Add(this.infoCtrl);
			this.Controls.Add(this.pnlMenu);
			this.Font = new System.Drawing.Font("MS UI Gothic", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
			this.Name = "MachineInfoViewCtrl";
			this.Size = new System.Drawing.Size(1086, 515);
			this.Load += new System.EventHandler(this.MachineInfoViewCtrl_Load);
			this.pnlMenu.ResumeLayout(false);
			this.pnlMenu.PerformLayout();
			this.ResumeLayout(false);
		}

		private System.Windows.Forms.Panel pnlMenu;
		private Ralvero.VALVARIO.KMLib.Controls.McInfoGrid infoCtrl;
		private Ralvero.VALVARIO.KMLib.Controls.KmButton btnOutpuExcel;
		private Ralvero.VALVARIO.KMLib.Controls.KmButton btnMcSelect;
		private Ralvero.VALVARIO.KMLib.Controls.KmButton btnClmSelect;
		private Ralvero.VALVARIO.KMLib.Controls.OutputShortcutFileCtrl outputShortcutFileCtrl;
	}
}
