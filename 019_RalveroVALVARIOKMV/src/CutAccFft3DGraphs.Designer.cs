namespace Ralvero.VALVARIO.KMV
{
	partial class CutAccFft3DGraphs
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

		#region Component Designer generated code

		private void InitializeComponent()
		{
			this.pnl = new System.Windows.Forms.TableLayoutPanel();
			this.cutAcc3DGraphX = new CutAcc3DGraph();
			this.cutAcc3DGraphY = new CutAcc3DGraph();
			this.cutAcc3DGraphZ = new CutAcc3DGraph();
			this.cutAcc3DGraphAe = new CutAcc3DGraph();
			this.pnl.SuspendLayout();
			this.SuspendLayout();
			// 
			// pnl
			// 
			this.pnl.ColumnCount = 1;
			this.pnl.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100F));
			this.pnl.Controls.Add(this.cutAcc3DGraphAe, 0, 3);
			this.pnl.Controls.Add(this.cutAcc3DGraphX, 0, 0);
			this.pnl.Controls.Add(this.cutAcc3DGraphY, 0, 1);
			this.pnl.Controls.Add(this.cutAcc3DGraphZ, 0, 2);
			this.pnl.Dock = System.Windows.Forms.DockStyle.Fill;
			this.pnl.Location = new System.Drawing.Point(0, 0);
			this.pnl.Name = "pnl";
			this.pnl.RowCount = 4;
			this.pnl.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25F));
			this.pnl.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25F));
			this.pnl.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25F));
			this.pnl.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25F));
			this.pnl.Size = new System.Drawing.Size(499, 454);
			this.pnl.TabIndex = 17;
			// 
			// cutAcc3DGraphX
			// 
			this.cutAcc3DGraphX.AccAxisType = Ralvero.VALVARIO.KMLib.Enums.CutResultTrendType.AccX;
			this.cutAcc3DGraphX.AccValues = null;
			this.cutAcc3DGraphX.CurTime = 0D;
			this.cutAcc3DGraphX.Dock = System.Windows.Forms.DockStyle.Fill;
			this.cutAcc3DGraphX.FftValues = null;
			this.cutAcc3DGraphX.GraphName = null;
			this.cutAcc3DGraphX.Location = new System.Drawing.Point(3, 3);
			this.cutAcc3DGraphX.Name = "cutAcc3DGraphX";
			this.cutAcc3DGraphX.Range = null;
			this.cutAcc3DGraphX.Size = new System.Drawing.Size(493, 107);
			this.cutAcc3DGraphX.TabIndex = 0;
			// 
			// cutAcc3DGraphY
			// 
			this.cutAcc3DGraphY.AccAxisType = Ralvero.VALVARIO.KMLib.Enums.CutResultTrendType.AccY;
			this.cutAcc3DGraphY.AccValues = null;
			this.cutAcc3DGraphY.CurTime = 0D;
			this.cutAcc3DGraphY.Dock = System.Windows.Forms.DockStyle.Fill;
			this.cutAcc3DGraphY.FftValues = null;
			this.cutAcc3DGraphY.GraphName = null;
			this.cutAcc3DGraphY.Location = new System.Drawing.Point(3, 116);
			this.cutAcc3DGraphY.Name = "cutAcc3DGraphY";
			this.cutAcc3DGraphY.Range = null;
			this.cutAcc3DGraphY.Size = new System.Drawing.Size(493, 107);
			this.cutAcc3DGraphY.TabIndex = 1;
			// 
			// cutAcc3DGraphZ
			// 
			this.cutAcc3DGraphZ.AccAxisType = Ralvero.VALVARIO.KMLib.Enums.CutResultTrendType.AccZ;
			this.cutAcc3DGraphZ.AccValues = null;
			this.cutAcc3DGraphZ.CurTime = 0D;
			this.cutAcc3DGraphZ.Dock = System.Windows.Forms.DockStyle.Fill;
			this.cutAcc3DGraphZ.FftValues = null;
			this.cutAcc3DGraphZ.GraphName = null;
			this.cutAcc3DGraphZ.Location = new System.Drawing.Point(3, 229);
			this.cutAcc3DGraphZ.Name = "cutAcc3DGraphZ";
			this.cutAcc3DGraphZ.Range = null;
			this.cutAcc3DGraphZ.Size = new System.Drawing.Size(493, 107);
			this.cutAcc3DGraphZ.TabIndex = 2;
			// 
			// cutAcc3DGraphAe
			// 
			this.cutAcc3DGraphAe.AccAxisType = Ralvero.VALVARIO.KMLib.Enums.CutResultTrendType.Ae;
			this.cutAcc3DGraphAe.AccValues = null;
			this.cutAcc3DGraphAe.CurTime = 0D;
			this.cutAcc3DGraphAe.Dock = System.Windows.Forms.DockStyle.Fill;
			this.cutAcc3DGraphAe.FftValues = null;
			this.cutAcc3DGraphAe.GraphName = null;
			this.cutAcc3DGraphAe.Location = new System.Drawing.Point(3, 342);
			this.cutAcc3DGraphAe.Name = "cutAcc3DGraphAe";
			this.cutAcc3DGraphAe.Range = null;
			this.cutAcc3DGraphAe.Size = new System.Drawing.Size(493, 109);
			this.cutAcc3DGraphAe.TabIndex = 3;
			// 
			// CutAccFft3DGraphs
			// 
			this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 12F);
			this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
			this.Controls.Add(this.pnl);
			this.Name = "CutAccFft3DGraphs";
			this.Size = new System.Drawing.Size(499, 454);
			this.pnl.ResumeLayout(false);
			this.ResumeLayout(false);

		}

		#endregion

		private System.Windows.Forms.TableLayoutPanel pnl;
		private CutAcc3DGraph cutAcc3DGraphX;
		private CutAcc3DGraph cutAcc3DGraphY;
		private CutAcc3DGraph cutAcc3DGraphZ;
		private CutAcc3DGraph cutAcc3DGraphAe;
	}
}
