/*
 * Renders a vertical or horizontal color-scale bar on a chart. Align picks the one visible axis,
 * which spans MinValue..MaxValue; the other three axes are hidden and fixed at 0..100. Every
 * property setter passes Draw to Property.Set, and SetValueColors and the Load, FontChanged and
 * ForeColorChanged handlers call Draw directly. Draw rebuilds the series from the current state
 * each time, so nothing is updated incrementally. It samples 256 values, colors each by
 * interpolating between sorted value/color stops, and paints the result as a gradient bitmap onto
 * a rectangle shape placed on the hidden axes.
 */
using Ralvero.Common.Data;
using Steema.TeeChart;
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Linq;
using System.Windows.Forms;

namespace Ralvero.Common.UI
{
	public partial class ColorBar : UserControl
	{
		public ColorBar()
		{
			InitializeComponent();
		}

		private void ColorBar_Load(object sender, EventArgs e)
		{
			Draw();
		}

		private void ColorBar_ForeColorChanged(object sender, EventArgs e)
		{
			Draw();
		}

		private void ColorBar_FontChanged(object sender, EventArgs e)
		{
			Draw();
		}

		private Edge _Align { get; set; }

		public Edge Align
		{
			get { return _Align; }
			set { Ralvero.Common.Data.Property.Set(_Align, value, x => _Align = x, Draw); }
		}

		private int _BarMargin { get; set; }

		public int BarMargin
		{
			get { return _BarMargin; }
			set { Ralvero.Common.Data.Property.Set(_BarMargin, value, x => _BarMargin = x, Draw); }
		}

		private string _Title { get; set; }

		public string Title
		{
			get { return _Title; }
			set { Ralvero.Common.Data.Property.Set(_Title, value, x => _Title = x, Draw); }
		}

		private double _MinValue { get; set; }

		public double MinValue
		{
			get { return _MinValue; }
			set { Ralvero.Common.Data.Property.Set(_MinValue, value, x => _MinValue = x, Draw); }
		}

		private double _MaxValue { get; set; }

		public double MaxValue
		{
			get { return _MaxValue; }
			set { Ralvero.Common.Data.Property.Set(_MaxValue, value, x => _MaxValue = x, Draw); }
		}

		private KeyValueList<double, Color> ValueColors { get; set; }

		public void SetValueColors(IDictionary<double, Color> valueColors)
		{
			ValueColors = new KeyValueList<double, Color>(valueColors);
			// Sorting by key lets Draw take First and Last as the lowest and highest stops, and
			// lets its search find the first stop at or above a value.
			ValueColors.Sort(x => x.Key);
			Draw();
		}

		private Color _FrameColor { get; set; }

		public Color FrameColor
		{
			get { return _FrameColor; }
			set { Ralvero.Common.Data.Property.Set(_FrameColor, value, x => _FrameColor = x, Draw); }
		}

		private Color _GridColor { get; set; }

		public Color GridColor
		{
			get { return _GridColor; }
			set { Ralvero.Common.Data.Property.Set(_GridColor, value, x => _GridColor = x, Draw); }
		}

		/// <summary>
		/// Kept only so the next Draw can dispose it once the shape that painted with it has been
		/// cleared.
		/// </summary>
		private Bitmap gradientBitmap;

		private void Draw()
		{
			#region Prepering and order
			chart.Series.Clear();
			// Runs after Series.Clear, so the shape using the old bitmap is already gone before
			// the bitmap is disposed.
			if (gradientBitmap != null) gradientBitmap.Dispose();
			chart.Walls.Back.Pen.Color = FrameColor;
			#endregion
			#region Adjust layout
			if (Align.IsV()) chart.Panel.SetMargin(BarMargin, 0, BarMargin, 0);
			else chart.Panel.SetMargin(0, BarMargin, 0, BarMargin);
			#endregion
			#region Define axis and set the grid and the title
			chart.Axes.DrawBehind = false;
			// Left, Right, Bottom and Top each map to one axis; any other Align value goes to
			// Exception().
			var mainAxis = ObjectMixIn.Switch(Align)
				.Case(Edge.Left, chart.YAxis)
				.Case(Edge.Right, chart.Y2Axis)
				.Case(Edge.Bottom, chart.XAxis)
				.Case(Edge.Top, chart.X2Axis)
				.Exception();
			// Fixing the hidden axes at 0..100 gives the shape a stable frame that does not depend
			// on MinValue or MaxValue.
			foreach (var item in List.New(chart.YAxis, chart.Y2Axis, chart.XAxis, chart.X2Axis))
			{
				if (item != mainAxis)
				{
					item.Minimum = 0;
					item.Maximum = 100;
					item.Automatic = false;
					item.Visible = false;
				}
			}
			mainAxis.Minimum = MinValue;
			mainAxis.Maximum = MaxValue;
			mainAxis.Automatic = false;
			mainAxis.Visible = true;
			mainAxis.Title.Text = Title;
			// Left labels turn 90 degrees and Right labels 270; top and bottom labels stay
			// unrotated.
			mainAxis.Labels.Angle = ObjectMixIn.Switch(Align)
				.Case(Edge.Left, 90)
				.Case(Edge.Right, 270)
				.Default(0);
			mainAxis.SetAllFontName(Font.FontFamily.Name);
			mainAxis.SetAllFontSize(Font.Size);
			mainAxis.Labels.Font.Color = ForeColor;
			mainAxis.Title.Font.Color = ForeColor;
			mainAxis.Grid.Color = GridColor;
			// Color.Empty turns the grid off.
			mainAxis.Grid.Visible = GridColor != Color.Empty;
			mainAxis.MinorGrid.Visible = false;
			mainAxis.AxisPen.Visible = false;
			mainAxis.Ticks.Color = FrameColor;
			mainAxis.MinorTicks.Color = FrameColor;
			#endregion
			#region Generate gourad shape
			var colors = new List<Color>();
			var positions = new List<float>();
			for (int i = 0; i < 256; i++)
			{
				// The sample fraction is i/255, so i=0 gives 0, i=51 gives 0.2 and i=255 gives 1.
				// v is the Blend of MinValue and MaxValue at that fraction.
				var v = DoubleMixIn.Blend(MinValue, MaxValue, DoubleMixIn.Div(IntMixIn.ToDbl(i), 255.0, 0.0));
				Color color;
				// With no stops the gradient is black; with one stop, or with v at or below the
				// lowest key, it takes the first color; at or above the highest key it takes the
				// last color.
				if (ValueColors == null || ValueColors.Count <= 0) color = Color.Black;
				else if (v <= ValueColors.First().Key || ValueColors.Count <= 1) color = ValueColors.First().Value;
				else if (v >= ValueColors.Last().Key) color = ValueColors.Last().Value;
				else
				{
					// Here v lies strictly between the first and last keys, so a stop with key >=
					// v exists and iupper is at least 1. Example: stops 0 and 10 with v=2.5 give a
					// weight of 0.25.
					var iupper = ValueColors.Indexes().FirstOrDefault(x => ValueColors[x].Key >= v);
					var lower = ValueColors[iupper - 1];
					var upper = ValueColors[iupper];
					var value = DoubleMixIn.Div(v - lower.Key, upper.Key - lower.Key, 0.0);
					color = lower.Value.Blend(upper.Value, value);
				}
				colors.Add(color);
				positions.Add(DoubleMixIn.ToFloat(DoubleMixIn.Div(IntMixIn.ToDbl(i), 255.0, 0.0)));
			}
			#endregion
			#region Add shape including the gourad shape
			// The rectangle spans -1..101, just past the 0..100 range of the hidden axes it is
			// bound to, so it overfills the plot area.
			Steema.TeeChart.Styles.Shape shape = chart.AddShape(-1, -1, 101, 101, Color.Black, Steema.TeeChart.Styles.ShapeStyles.Rectangle);
			shape.VertAxis = Align == Edge.Left ? Steema.TeeChart.Styles.VerticalAxis.Right : Steema.TeeChart.Styles.VerticalAxis.Left;
			shape.HorizAxis = Align == Edge.Bottom ? Steema.TeeChart.Styles.HorizontalAxis.Top : Steema.TeeChart.Styles.HorizontalAxis.Bottom;
			var bitmap = new Bitmap(200, 200);
			gradientBitmap = bitmap;
			// The angle sets the gradient direction: 0 when Align.IsV() is true, 270 otherwise.
			var angle = Align.IsV() ? 0 : 270;
			using (var gbrush = new LinearGradientBrush(bitmap.GetRect(), Color.Black, Color.Black, angle))
			{
				var cb = new ColorBlend() { Colors = colors.ToArray(), Positions = positions.ToArray() };
				gbrush.InterpolationColors = cb;
				using (var g = bitmap.ToGraphics())
				{
					g.FillRectangle(gbrush, bitmap.GetRect());
					shape.Brush.Image = bitmap;
					shape.Brush.Visible = true;
					// This one-point series is bound to the visible main axis, unlike the shape,
					// so that axis carries its own series.
					Steema.TeeChart.Styles.Series p = chart.AddLineSeries(new List<int>() { 0 }, new List<int>() { 0 }, Color.Black);
					p.VertAxis = Align == Edge.Left ? Steema.TeeChart.Styles.VerticalAxis.Left : Steema.TeeChart.Styles.VerticalAxis.Right;
					p.HorizAxis = Align == Edge.Bottom ? Steema.TeeChart.Styles.HorizontalAxis.Bottom : Steema.TeeChart.Styles.HorizontalAxis.Top;
					chart.Axes.AdjustDiv(10);
					chart.Invalidate();
				}
			}
			#endregion
		}
	}
}
