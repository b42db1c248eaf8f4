using Ralvero.Common.Data;

namespace Ralvero.Common.UI
{
	partial class ColorBar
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
			this.chart = new TChartEx();
			this.SuspendLayout();
			// 
			// chart
			// 
			this.chart.Aspect.View3D = false;
			this.chart.Axes.Bottom.Automatic = false;
			this.chart.Axes.Bottom.AutomaticMaximum = false;
			this.chart.Axes.Bottom.AutomaticMinimum = false;
			this.chart.Axes.Bottom.AxisPen.Width = 1;
			this.chart.Axes.Bottom.Labels.Bevel.ColorOne = System.Drawing.Color.FromArgb(255, 255, 255);
			this.chart.Axes.Bottom.Labels.Bevel.ColorTwo = System.Drawing.Color.FromArgb(128, 128, 128);
			this.chart.Axes.Bottom.Labels.Bevel.StringColorOne = "FFFFFFFF";
			this.chart.Axes.Bottom.Labels.Bevel.StringColorTwo = "FF808080";
			this.chart.Axes.Bottom.Labels.Font.Size = 9;
			this.chart.Axes.Bottom.Labels.Font.SizeFloat = 9F;
			this.chart.Axes.Bottom.Labels.Separation = 1;
			this.chart.Axes.Bottom.Labels.ValueFormat = "0.#####;;0";
			this.chart.Axes.Bottom.Maximum = 100D;
			this.chart.Axes.Bottom.MaximumOffset = 1;
			this.chart.Axes.Bottom.Minimum = 0D;
			this.chart.Axes.Bottom.MinimumOffset = 1;
			this.chart.Axes.Bottom.MinorTicks.Color = System.Drawing.Color.Black;
			this.chart.Axes.Bottom.MinorTicks.Length = 1;
			this.chart.Axes.Bottom.PositionUnits = Steema.TeeChart.PositionUnits.Pixels;
			this.chart.Axes.Bottom.Ticks.Color = System.Drawing.Color.Black;
			this.chart.Axes.Bottom.Ticks.Length = 3;
			this.chart.Axes.Bottom.Title.Bevel.ColorOne = System.Drawing.Color.FromArgb(255, 255, 255);
			this.chart.Axes.Bottom.Title.Bevel.ColorTwo = System.Drawing.Color.FromArgb(128, 128, 128);
			this.chart.Axes.Bottom.Title.Bevel.StringColorOne = "FFFFFFFF";
			this.chart.Axes.Bottom.Title.Bevel.StringColorTwo = "FF808080";
			this.chart.Axes.Bottom.Title.Font.Size = 9;
			this.chart.Axes.Bottom.Title.Font.SizeFloat = 9F;
			this.chart.Axes.Depth.Automatic = false;
			this.chart.Axes.Depth.AutomaticMaximum = false;
			this.chart.Axes.Depth.AutomaticMinimum = false;
			this.chart.Axes.Depth.AxisPen.Width = 1;
			this.chart.Axes.Depth.Labels.Bevel.ColorOne = System.Drawing.Color.FromArgb(255, 255, 255);
			this.chart.Axes.Depth.Labels.Bevel.ColorTwo = System.Drawing.Color.FromArgb(128, 128, 128);
			this.chart.Axes.Depth.Labels.Bevel.StringColorOne = "FFFFFFFF";
			this.chart.Axes.Depth.Labels.Bevel.StringColorTwo = "FF808080";
			this.chart.Axes.Depth.Labels.Font.Size = 9;
			this.chart.Axes.Depth.Labels.Font.SizeFloat = 9F;
			this.chart.Axes.Depth.Labels.Separation = 1;
			this.chart.Axes.Depth.Labels.ValueFormat = "0.#####;;0";
			this.chart.Axes.Depth.LabelsAsSeriesTitles = true;
			this.chart.Axes.Depth.Maximum = 100D;
			this.chart.Axes.Depth.MaximumOffset = 1;
			this.chart.Axes.Depth.Minimum = 0D;
			this.chart.Axes.Depth.MinimumOffset = 1;
			this.chart.Axes.Depth.MinorTicks.Color = System.Drawing.Color.Black;
			this.chart.Axes.Depth.MinorTicks.Length = 1;
			this.chart.Axes.Depth.PositionUnits = Steema.TeeChart.PositionUnits.Pixels;
			this.chart.Axes.Depth.RelativePosition = 1D;
			this.chart.Axes.Depth.Ticks.Color = System.Drawing.Color.Black;
			this.chart.Axes.Depth.Ticks.Length = 3;
			this.chart.Axes.Depth.Title.Bevel.ColorOne = System.Drawing.Color.FromArgb(255, 255, 255);
			this.chart.Axes.Depth.Title.Bevel.ColorTwo = System.Drawing.Color.FromArgb(128, 128, 128);
			this.chart.Axes.Depth.Title.Bevel.StringColorOne = "FFFFFFFF";
			this.chart.Axes.Depth.Title.Bevel.StringColorTwo = "FF808080";
			this.chart.Axes.Depth.Title.Font.Size = 9;
			this.chart.Axes.Depth.Title.Font.SizeFloat = 9F;
			this.chart.Axes.DepthTop.Automatic = false;
			this.chart.Axes.DepthTop.AutomaticMaximum = false;
			this.chart.Axes.DepthTop.AutomaticMinimum = false;
			this.chart.Axes.DepthTop.AxisPen.Width = 1;
			this.chart.Axes.DepthTop.Labels.Bevel.ColorOne = System.Drawing.Color.FromArgb(255, 255, 255);
			this.chart.Axes.DepthTop.Labels.Bevel.ColorTwo = System.Drawing.Color.FromArgb(128, 128, 128);
			this.chart.Axes.DepthTop.Labels.Bevel.StringColorOne = "FFFFFFFF";
			this.chart.Axes.DepthTop.Labels.Bevel.StringColorTwo = "FF808080";
			this.chart.Axes.DepthTop.Labels.Font.Size = 9;
			this.chart.Axes.DepthTop.Labels.Font.SizeFloat = 9F;
			this.chart.Axes.DepthTop.Labels.Separation = 1;
			this.chart.Axes.DepthTop.Labels.ValueFormat = "0.#####;;0";
			this.chart.Axes.DepthTop.LabelsAsSeriesTitles = true;
			this.chart.Axes.DepthTop.Maximum = 100D;
			this.chart.Axes.DepthTop.MaximumOffset = 1;
			this.chart.Axes.DepthTop.Minimum = 0D;
			this.chart.Axes.DepthTop.MinimumOffset = 1;
			this.chart.Axes.DepthTop.MinorTicks.Color = System.Drawing.Color.Black;
			this.chart.Axes.DepthTop.MinorTicks.Length = 1;
			this.chart.Axes.DepthTop.PositionUnits = Steema.TeeChart.PositionUnits.Pixels;
			this.chart.Axes.DepthTop.Ticks.Color = System.Drawing.Color.Black;
			this.chart.Axes.DepthTop.Ticks.Length = 3;
			this.chart.Axes.DepthTop.Title.Bevel.ColorOne = System.Drawing.Color.FromArgb(255, 255, 255);
			this.chart.Axes.DepthTop.Title.Bevel.ColorTwo = System.Drawing.Color.FromArgb(128, 128, 128);
			this.chart.Axes.DepthTop.Title.Bevel.StringColorOne = "FFFFFFFF";
			this.chart.Axes.DepthTop.Title.Bevel.StringColorTwo = "FF808080";
			this.chart.Axes.DepthTop.Title.Font.Size = 9;
			this.chart.Axes.DepthTop.Title.Font.SizeFloat = 9F;
			this.chart.Axes.Left.Automatic = false;
			this.chart.Axes.Left.AutomaticMaximum = false;
			this.chart.Axes.Left.AutomaticMinimum = false;
			this.chart.Axes.Left.AxisPen.Width = 1;
			this.chart.Axes.Left.Labels.Bevel.ColorOne = System.Drawing.Color.FromArgb(255, 255, 255);
			this.chart.Axes.Left.Labels.Bevel.ColorTwo = System.Drawing.Color.FromArgb(128, 128, 128);
			this.chart.Axes.Left.Labels.Bevel.StringColorOne = "FFFFFFFF";
			this.chart.Axes.Left.Labels.Bevel.StringColorTwo = "FF808080";
			this.chart.Axes.Left.Labels.Font.Size = 9;
			this.chart.Axes.Left.Labels.Font.SizeFloat = 9F;
			this.chart.Axes.Left.Labels.Separation = 1;
			this.chart.Axes.Left.Labels.ValueFormat = "0.#####;;0";
			this.chart.Axes.Left.Maximum = 100D;
			this.chart.Axes.Left.MaximumOffset = 1;
			this.chart.Axes.Left.Minimum = 0D;
			this.chart.Axes.Left.MinimumOffset = 1;
			this.chart.Axes.Left.MinorTicks.Color = System.Drawing.Color.Black;
			this.chart.Axes.Left.MinorTicks.Length = 1;
			this.chart.Axes.Left.PositionUnits = Steema.TeeChart.PositionUnits.Pixels;
			this.chart.Axes.Left.Ticks.Color = System.Drawing.Color.Black;
			this.chart.Axes.Left.Ticks.Length = 3;
			this.chart.Axes.Left.Title.Bevel.ColorOne = System.Drawing.Color.FromArgb(255, 255, 255);
			this.chart.Axes.Left.Title.Bevel.ColorTwo = System.Drawing.Color.FromArgb(128, 128, 128);
			this.chart.Axes.Left.Title.Bevel.StringColorOne = "FFFFFFFF";
			this.chart.Axes.Left.Title.Bevel.StringColorTwo = "FF808080";
			this.chart.Axes.Left.Title.Font.Size = 9;
			this.chart.Axes.Left.Title.Font.SizeFloat = 9F;
			this.chart.Axes.Right.Automatic = false;
			this.chart.Axes.Right.AutomaticMaximum = false;
			this.chart.Axes.Right.AutomaticMinimum = false;
			this.chart.Axes.Right.AxisPen.Width = 1;
			this.chart.Axes.Right.Labels.Bevel.ColorOne = System.Drawing.Color.FromArgb(255, 255, 255);
			this.chart.Axes.Right.Labels.Bevel.ColorTwo = System.Drawing.Color.FromArgb(128, 128, 128);
			this.chart.Axes.Right.Labels.Bevel.StringColorOne = "FFFFFFFF";
			this.chart.Axes.Right.Labels.Bevel.StringColorTwo = "FF808080";
			this.chart.Axes.Right.Labels.Font.Size = 9;
			this.chart.Axes.Right.Labels.Font.SizeFloat = 9F;
			this.chart.Axes.Right.Labels.Separation = 1;
			this.chart.Axes.Right.Labels.ValueFormat = "0.#####;;0";
			this.chart.Axes.Right.Maximum = 100D;
			this.chart.Axes.Right.MaximumOffset = 1;
			this.chart.Axes.Right.Minimum = 0D;
			this.chart.Axes.Right.MinimumOffset = 1;
			this.chart.Axes.Right.MinorTicks.Color = System.Drawing.Color.Black;
			this.chart.Axes.Right.MinorTicks.Length = 1;
			this.chart.Axes.Right.PositionUnits = Steema.TeeChart.PositionUnits.Pixels;
			this.chart.Axes.Right.RelativePosition = 1D;
			this.chart.Axes.Right.Ticks.Color = System.Drawing.Color.Black;
			this.chart.Axes.Right.Ticks.Length = 3;
			this.chart.Axes.Right.Title.Bevel.ColorOne = System.Drawing.Color.FromArgb(255, 255, 255);
			this.chart.Axes.Right.Title.Bevel.ColorTwo = System.Drawing.Color.FromArgb(128, 128, 128);
			this.chart.Axes.Right.Title.Bevel.StringColorOne = "FFFFFFFF";
			this.chart.Axes.Right.Title.Bevel.StringColorTwo = "FF808080";
			this.chart.Axes.Right.Title.Font.Size = 9;
			this.chart.Axes.Right.Title.Font.SizeFloat = 9F;
			this.chart.Axes.Right.Visible = false;
			this.chart.Axes.Top.Automatic = false;
			this.chart.Axes.Top.AutomaticMaximum = false;
			this.chart.Axes.Top.AutomaticMinimum = false;
			this.chart.Axes.Top.AxisPen.Width = 1;
			this.chart.Axes.Top.Labels.Bevel.ColorOne = System.Drawing.Color.FromArgb(255, 255, 255);
			this.chart.Axes.Top.Labels.Bevel.ColorTwo = System.Drawing.Color.FromArgb(128, 128, 128);
			this.chart.Axes.Top.Labels.Bevel.StringColorOne = "FFFFFFFF";
			this.chart.Axes.Top.Labels.Bevel.StringColorTwo = "FF808080";
			this.chart.Axes.Top.Labels.Font.Size = 9;
			this.chart.Axes.Top.Labels.Font.SizeFloat = 9F;
			this.chart.Axes.Top.Labels.Separation = 1;
			this.chart.Axes.Top.Labels.ValueFormat = "0.#####;;0";
			this.chart.Axes.Top.Maximum = 100D;
			this.chart.Axes.Top.MaximumOffset = 1;
			this.chart.Axes.Top.Minimum = 0D;
			this.chart.Axes.Top.MinimumOffset = 1;
			this.chart.Axes.Top.MinorTicks.Color = System.Drawing.Color.Black;
			this.chart.Axes.Top.MinorTicks.Length = 1;
			this.chart.Axes.Top.PositionUnits = Steema.TeeChart.PositionUnits.Pixels;
			this.chart.Axes.Top.RelativePosition = 1D;
			this.chart.Axes.Top.Ticks.Color = System.Drawing.Color.Black;
			this.chart.Axes.Top.Ticks.Length = 3;
			this.chart.Axes.Top.Title.Bevel.ColorOne = System.Drawing.Color.FromArgb(255, 255, 255);
			this.chart.Axes.Top.Title.Bevel.ColorTwo = System.Drawing.Color.FromArgb(128, 128, 128);
			this.chart.Axes.Top.Title.Bevel.StringColorOne = "FFFFFFFF";
			this.chart.Axes.Top.Title.Bevel.StringColorTwo = "FF808080";
			this.chart.Axes.Top.Title.Font.Size = 9;
			this.chart.Axes.Top.Title.Font.SizeFloat = 9F;
			this.chart.Axes.Top.Visible = false;
			this.chart.BackColor = System.Drawing.Color.Transparent;
			this.chart.BufferStyle = Steema.TeeChart.Drawing.BufferStyle.OptimizedBuffer;
			this.chart.CanMovePosLabelToHorizon = false;
			this.chart.Dock = System.Windows.Forms.DockStyle.Fill;
			this.chart.Footer.Bevel.ColorOne = System.Drawing.Color.FromArgb(255, 255, 255);
			this.chart.Footer.Bevel.ColorTwo = System.Drawing.Color.FromArgb(128, 128, 128);
			this.chart.Footer.Bevel.StringColorOne = "FFFFFFFF";
			this.chart.Footer.Bevel.StringColorTwo = "FF808080";
			this.chart.Header.Bevel.ColorOne = System.Drawing.Color.FromArgb(255, 255, 255);
			this.chart.Header.Bevel.ColorTwo = System.Drawing.Color.FromArgb(128, 128, 128);
			this.chart.Header.Bevel.StringColorOne = "FFFFFFFF";
			this.chart.Header.Bevel.StringColorTwo = "FF808080";
			this.chart.Header.Font.Brush.Color = System.Drawing.Color.Black;
			this.chart.Header.Lines = new string[0];
			this.chart.Header.Visible = false;
			this.chart.Legend.Bevel.ColorOne = System.Drawing.Color.FromArgb(255, 255, 255);
			this.chart.Legend.Bevel.ColorTwo = System.Drawing.Color.FromArgb(128, 128, 128);
			this.chart.Legend.Bevel.StringColorOne = "FFFFFFFF";
			this.chart.Legend.Bevel.StringColorTwo = "FF808080";
			this.chart.Legend.LegendStyle = Steema.TeeChart.LegendStyles.Series;
			this.chart.Legend.Title.Bevel.ColorOne = System.Drawing.Color.FromArgb(255, 255, 255);
			this.chart.Legend.Title.Bevel.ColorTwo = System.Drawing.Color.FromArgb(128, 128, 128);
			this.chart.Legend.Title.Bevel.StringColorOne = "FFFFFFFF";
			this.chart.Legend.Title.Bevel.StringColorTwo = "FF808080";
			this.chart.Legend.Visible = false;
			this.chart.Location = new System.Drawing.Point(0, 0);
			this.chart.Name = "chart";
			this.chart.Panel.Bevel.ColorOne = System.Drawing.Color.FromArgb(255, 255, 255);
			this.chart.Panel.Bevel.ColorTwo = System.Drawing.Color.FromArgb(128, 128, 128);
			this.chart.Panel.Bevel.Outer = Steema.TeeChart.Drawing.BevelStyles.None;
			this.chart.Panel.Bevel.StringColorOne = "FFFFFFFF";
			this.chart.Panel.Bevel.StringColorTwo = "FF808080";
			this.chart.Panel.Brush.Color = System.Drawing.Color.FromArgb(216, 216, 216);
			this.chart.Panel.Brush.Gradient.Visible = false;
			this.chart.Panel.MarginBottom = 6D;
			this.chart.Panel.MarginLeft = 6D;
			this.chart.Panel.MarginRight = 6D;
			this.chart.Panel.MarginTop = 12D;
			this.chart.Panel.MarginUnits = Steema.TeeChart.PanelMarginUnits.Pixels;
			this.chart.Panel.Transparent = true;
			this.chart.Panning.Allow = Steema.TeeChart.ScrollModes.None;
			this.chart.PosLabelBackColor = System.Drawing.SystemColors.ControlLight;
			this.chart.PosLabelForeColor = System.Drawing.SystemColors.ControlText;
			this.chart.PosLabelTextAlign = HorizontalEdge.Right;
			this.chart.ShowPosLabel = false;
			this.chart.Size = new System.Drawing.Size(80, 300);
			this.chart.SubFooter.Bevel.ColorOne = System.Drawing.Color.FromArgb(255, 255, 255);
			this.chart.SubFooter.Bevel.ColorTwo = System.Drawing.Color.FromArgb(128, 128, 128);
			this.chart.SubFooter.Bevel.StringColorOne = "FFFFFFFF";
			this.chart.SubFooter.Bevel.StringColorTwo = "FF808080";
			this.chart.SubHeader.Bevel.ColorOne = System.Drawing.Color.FromArgb(255, 255, 255);
			this.chart.SubHeader.Bevel.ColorTwo = System.Drawing.Color.FromArgb(128, 128, 128);
			this.chart.SubHeader.Bevel.StringColorOne = "FFFFFFFF";
			this.chart.SubHeader.Bevel.StringColorTwo = "FF808080";
			this.chart.TabIndex = 0;
			this.chart.Walls.Back.Bevel.ColorOne = System.Drawing.Color.FromArgb(255, 255, 255);
			this.chart.Walls.Back.Bevel.ColorTwo = System.Drawing.Color.FromArgb(128, 128, 128);
			this.chart.Walls.Back.Bevel.StringColorOne = "FFFFFFFF";
			this.chart.Walls.Back.Bevel.StringColorTwo = "FF808080";
			this.chart.Walls.Back.Brush.Color = System.Drawing.Color.White;
			this.chart.Walls.Back.Brush.Gradient.Visible = false;
			this.chart.Walls.Bottom.Bevel.ColorOne = System.Drawing.Color.FromArgb(255, 255, 255);
			this.chart.Walls.Bottom.Bevel.ColorTwo = System.Drawing.Color.FromArgb(128, 128, 128);
			this.chart.Walls.Bottom.Bevel.StringColorOne = "FFFFFFFF";
			this.chart.Walls.Bottom.Bevel.StringColorTwo = "FF808080";
			this.chart.Walls.Left.Bevel.ColorOne = System.Drawing.Color.FromArgb(255, 255, 255);
			this.chart.Walls.Left.Bevel.ColorTwo = System.Drawing.Color.FromArgb(128, 128, 128);
			this.chart.Walls.Left.Bevel.StringColorOne = "FFFFFFFF";
			this.chart.Walls.Left.Bevel.StringColorTwo = "FF808080";
			this.chart.Walls.Right.Bevel.ColorOne = System.Drawing.Color.FromArgb(255, 255, 255);
			this.chart.Walls.Right.Bevel.ColorTwo = System.Drawing.Color.FromArgb(128, 128, 128);
			this.chart.Walls.Right.Bevel.StringColorOne = "FFFFFFFF";
			this.chart.Walls.Right.Bevel.StringColorTwo = "FF808080";
			this.chart.WheelZoomAllow = null;
			this.chart.Zoom.Allow = false;
			this.chart.Zoom.AnimatedSteps = 16;
			this.chart.Zoom.Brush.Color = System.Drawing.Color.Blue;
			this.chart.Zoom.Brush.Visible = false;
			this.chart.Zoom.History = true;
			this.chart.Zoom.MinPixels = 4;
			this.chart.Zoom.Pen.Color = System.Drawing.Color.Blue;
			// 
			// ColorBar
			// 
			this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 12F);
			this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
			this.Controls.Add(this.chart);
			this.Name = "ColorBar";
			this.Size = new System.Drawing.Size(80, 300);
			this.Load += new System.EventHandler(this.ColorBar_Load);
			this.FontChanged += new System.EventHandler(this.ColorBar_FontChanged);
			this.ForeColorChanged += new System.EventHandler(this.ColorBar_ForeColorChanged);
			this.ResumeLayout(false);
		}

		#endregion

		private TChartEx chart;
	}
}
