using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Globalization;
using System.Linq;
using System.Windows.Forms;
using Ralvero.Common.Data;
using Steema.TeeChart;
using Steema.TeeChart.Styles;
using Steema.TeeChart.Tools;

namespace Ralvero.Common.UI
{
    /// <summary>
    /// グラフ: the chart control with the axes by name (XAxis, YAxis...), series made from lists of
    /// values, wheel zoom, and a label by the mouse showing the values under it (ShowPosLabel).
    /// </summary>
    [TypeConverter(typeof(CommentPropertyConverter))]
    public class TChartEx : TChart
    {
        readonly Label _PosLabel;

        public TChartEx()
        {
            Header.Lines = new string[0];
            Legend.Visible = false;
            _PosLabel = new Label { AutoSize = true, Visible = false, BorderStyle = BorderStyle.FixedSingle, Padding = new Padding(2) };
            Controls.Add(_PosLabel);
            CreatePosStr = DefaultPosStr;
            CreatePosLabelLocation = (pt, size) => pt.GetOffset(20, 20);
        }

        #region Axes

        [Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public Axis XAxis => Axes.Bottom;
        [Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public Axis YAxis => Axes.Left;
        [Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public Axis X2Axis => Axes.Top;
        [Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public Axis Y2Axis => Axes.Right;
        [Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public Axis ZAxis => Axes.Depth;

        /// <summary>Whether the X axis shows times when the values look like times.</summary>
        public bool XAxisTypeAuto { get; set; } = true;

        #endregion

        #region Series

        /// <summary>The series in the chart.</summary>
        public List<Series> GetSeriesList() => Series.ToList();

        /// <summary>An empty series, so the axes draw before there is data.</summary>
        public Series AddDummySeries()
        {
            var s = new Line { ShowInLegend = false, Title = "" };
            s.LinePen.Visible = false;
            Series.Add(s);
            return s;
        }

        public Series AddDummy() => AddDummySeries();

        /// <summary>Sets the chart up for 3D graphs (drawn flat here: the depth axis is shown as the legend of values).</summary>
        public void Init3D()
        {
            Aspect.View3D = true;
            Aspect.Orthogonal = false;
            Legend.Visible = false;
            Axes.Depth.Visible = true;
        }

        /// <summary>An empty surface, so a 3D chart draws its axes before there is data.</summary>
        public Series AddDummy3DSeries()
        {
            var s = new Surface { ShowInLegend = false, Title = "" };
            Series.Add(s);
            return s;
        }

        static void Fill(Series s, IList xs, IList ys)
        {
            s.Add(xs, ys);
        }

        public FastLine AddLineSeries(IList xs, IList ys, Color color)
        {
            var s = new FastLine { Color = color };
            Fill(s, xs, ys);
            Series.Add(s);
            return s;
        }

        /// <summary>Same as AddLineSeries (any list of numbers or dates).</summary>
        public FastLine AddAnyLineSeries(IList xs, IList ys, Color color) => AddLineSeries(xs, ys, color);

        /// <summary>Keeps about count points of the two lists (every n-th one).</summary>
        public void Thin<TX, TY>(ref List<TX> xs, ref List<TY> ys, int count)
        {
            var n = Math.Min(xs.Count, ys.Count);
            if (count <= 0 || n <= count) { return; }
            var step = (double)n / count;
            var keep = Enumerable.Range(0, count).Select(i => (int)(i * step)).Distinct().ToList();
            var x0 = xs;
            var y0 = ys;
            xs = keep.Select(i => x0[i]).ToList();
            ys = keep.Select(i => y0[i]).ToList();
        }

        public Line AddLineAndPointsSeries(IList xs, IList ys, Color color)
        {
            var s = new Line { Color = color };
            Fill(s, xs, ys);
            Series.Add(s);
            s.Pointer.Visible = true;
            s.Pointer.Style = PointerStyles.Circle;
            s.Pointer.HorizSize = 2;
            s.Pointer.VertSize = 2;
            return s;
        }

        public Area AddAreaSeries(IList xs, IList ys, Color color)
        {
            var s = new Area { Color = color };
            Fill(s, xs, ys);
            Series.Add(s);
            return s;
        }

        /// <summary>A bar series; labels (when given) name the bars on the X axis.</summary>
        public Bar AddBarSeries(IList xs, IList ys, IList<string> labels, Color color)
        {
            var s = new Bar { Color = color, MultiBar = MultiBars.Side };
            Fill(s, xs, ys);
            for (int i = 0; i < s.Labels.Count && i < labels.Count; i++) { s.Labels[i] = labels[i]; }
            Series.Add(s);
            return s;
        }

        /// <summary>A rectangle (or other shape) from (x0, y0) to (x1, y1) in axis values.</summary>
        public Shape AddShape(double x0, double y0, double x1, double y1, Color color, ShapeStyles style = ShapeStyles.Rectangle)
        {
            var s = new Shape { X0 = x0, Y0 = y0, X1 = x1, Y1 = y1, Color = color, Style = style, ShowInLegend = false };
            s.Transparent = color == Color.Transparent || color.A == 0;
            Series.Add(s);
            return s;
        }

        static readonly Color[] StandardColors =
        {
            Color.FromArgb(68, 114, 196), Color.FromArgb(237, 125, 49), Color.FromArgb(165, 165, 165), Color.FromArgb(255, 192, 0),
            Color.FromArgb(91, 155, 213), Color.FromArgb(112, 173, 71), Color.FromArgb(38, 68, 120), Color.FromArgb(158, 72, 14),
        };

        /// <summary>標準の線の色 (index 番目)</summary>
        public static Color GetStandardColor(int index) => StandardColors[((index % StandardColors.Length) + StandardColors.Length) % StandardColors.Length];

        /// <summary>標準の棒の色 (the next bar's colour when no index is given)</summary>
        public Color GetStandardBarColor() => GetStandardColor(Series.OfType<Bar>().Count());

        public Color GetStandardBarColor(int index) => GetStandardColor(index);

        #endregion

        #region Fonts and pictures

        /// <summary>Gives every text of the chart the font.</summary>
        public void SetAllFontName(string name)
        {
            if (name.IsNullOrEmpty()) { return; }
            foreach (var t in new[] { Header, SubHeader, Footer, SubFooter, Legend.Title }) { t.Font.Name = name; }
            Legend.Font.Name = name;
            foreach (var a in Axes) { a.SetAllFontName(name); }
        }

        /// <summary>The size the largest of the X axis labels takes (at least minWidth wide).</summary>
        public Size CalcXLabelSize(IEnumerable<string> labels, int minWidth)
        {
            using (var f = XAxis.Labels.Font.DrawingFont)
            {
                var sizes = labels.Select(x => TextRenderer.MeasureText(x ?? "", f)).ToList();
                return new Size(Math.Max(sizes.Select(x => x.Width).DefaultIfEmpty(0).Max(), minWidth), sizes.Select(x => x.Height).DefaultIfEmpty(0).Max());
            }
        }

        /// <summary>Fits the visible X window to labels of the given width: as many units from the minimum as labels fit across.</summary>
        public void AutoResizeXAxis(int labelSize)
        {
            if (Width <= 0 || labelSize <= 0) { return; }
            XAxis.Maximum = XAxis.Minimum + Math.Max(1, Math.Floor(Width / (double)labelSize));
            Invalidate();
        }

        /// <summary>Leaves room under the plot for X labels of the given height.</summary>
        public void AutoResizeXAxis(Size labelSize)
        {
            Panel.MarginUnits = PanelMarginUnits.Pixels;
            Panel.MarginBottom = Math.Max(Panel.MarginBottom, labelSize.Height + 4);
            Invalidate();
        }

        public Bitmap CreateBitmap() => Bitmap();

        /// <summary>A picture of the chart at scale times its size (line widths kept).</summary>
        public Bitmap CreateBitmapForPrint(double scale, double lineWidth)
        {
            using (var bmp = Bitmap())
            {
                var ret = new Bitmap((int)(bmp.Width * scale), (int)(bmp.Height * scale));
                using (var g = Graphics.FromImage(ret))
                {
                    g.InterpolationMode = System.Drawing.Drawing2D.InterpolationMode.HighQualityBicubic;
                    g.DrawImage(bmp, 0, 0, ret.Width, ret.Height);
                }
                return ret;
            }
        }

        public Bitmap CreateGraphBitmap() => Bitmap();

        #endregion

        #region Wheel zoom

        /// <summary>ホイールで X 方向に拡大縮小する (null: not set, no zoom; designers write null)</summary>
        public bool? WheelZoomAllow { get; set; }

        protected override void OnMouseWheel(MouseEventArgs e)
        {
            base.OnMouseWheel(e);
            if (WheelZoomAllow != true || ChartRect.Contains(e.Location).Not()) { return; }
            var center = XAxis.CalcPosPoint(e.X);
            var rate = e.Delta > 0 ? 0.8 : 1.25;
            XAxis.SetMinMax(center - (center - XAxis.MinValue) * rate, center + (XAxis.MaxValue - center) * rate);
        }

        /// <summary>Pixels the mouse moved while the left button was down (0 for a plain click).</summary>
        public int MouseLeftDownDistance { get; private set; }

        Point _LeftDown;

        protected override void OnMouseDown(MouseEventArgs e)
        {
            if (e.Button == MouseButtons.Left)
            {
                _LeftDown = e.Location;
                MouseLeftDownDistance = 0;
            }
            base.OnMouseDown(e);
        }

        #endregion

        #region Position label

        /// <summary>マウス位置の値をラベルで見せる</summary>
        public bool ShowPosLabel { get; set; }

        public Way2H PosLabelTextAlign { get; set; } = Way2H.Left;

        public Color PosLabelForeColor { get; set; } = Color.Black;

        public Color PosLabelBackColor { get; set; } = Color.FromArgb(255, 255, 225);

        /// <summary>Whether the label may sit beside the cursor rather than below it.</summary>
        public bool CanMovePosLabelToHorizon { get; set; } = true;

        /// <summary>The label's text for a mouse position ("" hides it).</summary>
        [Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public System.Func<Point, string> CreatePosStr { get; set; }

        /// <summary>Where the label goes for a mouse position and the label's size.</summary>
        [Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public System.Func<Point, Size, Point> CreatePosLabelLocation { get; set; }

        protected override void OnMouseMove(MouseEventArgs e)
        {
            base.OnMouseMove(e);
            if (e.Button == MouseButtons.Left) { MouseLeftDownDistance = Math.Max(MouseLeftDownDistance, Math.Abs(e.X - _LeftDown.X) + Math.Abs(e.Y - _LeftDown.Y)); }
            if (ShowPosLabel.Not() || ChartRect.Contains(e.Location).Not())
            {
                _PosLabel.Visible = false;
                return;
            }
            var text = CreatePosStr?.Invoke(e.Location) ?? "";
            if (text.IsNullOrEmpty())
            {
                _PosLabel.Visible = false;
                return;
            }
            _PosLabel.Text = text;
            _PosLabel.ForeColor = PosLabelForeColor;
            _PosLabel.BackColor = PosLabelBackColor;
            _PosLabel.TextAlign = PosLabelTextAlign == Way2H.Right ? ContentAlignment.MiddleRight : PosLabelTextAlign == Way2H.Center ? ContentAlignment.MiddleCenter : ContentAlignment.MiddleLeft;
            var size = _PosLabel.PreferredSize;
            _PosLabel.Location = CreatePosLabelLocation?.Invoke(e.Location, size) ?? e.Location;
            _PosLabel.Visible = true;
            _PosLabel.BringToFront();
        }

        protected override void OnMouseLeave(EventArgs e)
        {
            base.OnMouseLeave(e);
            _PosLabel.Visible = false;
        }

        /// <summary>
        /// The values under the mouse: the X value first, then for each shown series its title and
        /// the value of its point nearest to the mouse's X.
        /// </summary>
        public void CreatePosInfo(Point pt, out List<string> names, out List<string> values)
        {
            names = new List<string>();
            values = new List<string>();
            var x = XAxis.CalcPosPoint(pt.X);
            names.Add(XAxis.Title.Text.IsNullOrEmpty() ? "X" : XAxis.Title.Text);
            values.Add(XAxis.LabelTextFor(x));
            foreach (var s in Series.Where(s => s.Active && s.ShowInLegend && s.Count > 0 && (s is Shape).Not()))
            {
                var i = Enumerable.Range(0, s.Count).OrderBy(k => Math.Abs(s.XValues[k] - x)).First();
                names.Add(s.Title);
                values.Add(s.IsNull(i) ? "-" : s.YValues[i].ToString(s.GetVertAxis.Labels.ValueFormat, CultureInfo.CurrentCulture));
            }
        }

        /// <summary>"name : value" lines.</summary>
        /// <summary>The series at the point (the one drawn last when several overlap), or null.</summary>
        public Series GetHitSeries(int x, int y) => Series.ToList().LastOrDefault(s => s.Visible && s.IsHit(x, y));

        public string JoinPosInfo(IList<string> names, IList<string> values)
            => names.Select((n, i) => n + " : " + values.ValueOrDefault(i, "")).JoinStr(Environment.NewLine);

        string DefaultPosStr(Point pt)
        {
            CreatePosInfo(pt, out var names, out var values);
            return JoinPosInfo(names, values);
        }

        #endregion
    }

    public static class AxisMixIn
    {
        /// <summary>Fixes the lower end of the axis at the value (the upper end stays as it is).</summary>
        public static void SetLimitMin(this Axis axis, double value)
        {
            axis.AutomaticMinimum = false;
            axis.Minimum = value;
            axis.Chart?.Invalidate();
        }

        /// <summary>Fixes the upper end of the axis at the value (the lower end stays as it is).</summary>
        public static void SetLimitMax(this Axis axis, double value)
        {
            axis.AutomaticMaximum = false;
            axis.Maximum = value;
            axis.Chart?.Invalidate();
        }

        /// <summary>
        /// Sets the upper end to the largest value of the axis's series plus rate of it, at least
        /// minMax, rounded up to a multiple of step; with fixMin the lower end is fixed at 0.
        /// </summary>
        public static void AdjustMax(this Axis axis, double rate, double minMax = 0, double step = 0, bool fixMin = true)
        {
            var values = axis.Chart.Series.Where(s => s.Active && s.Count > 0 && (axis.Horizontal ? s.GetHorizAxis : s.GetVertAxis) == axis)
                .SelectMany(s => axis.Horizontal ? s.XValues : s.YValues).Where(v => double.IsNaN(v).Not()).ToList();
            var max = values.Count == 0 ? minMax : Math.Max(values.Max() * (1 + rate), minMax);
            if (step > 0) { max = Math.Ceiling(max / step) * step; }
            if (max <= 0) { max = step > 0 ? step : 1; }
            axis.SetLimitMax(max);
            if (fixMin) { axis.SetLimitMin(0); }
        }

        /// <summary>The axis spans its series' values with rate of the span added at both ends.</summary>
        public static void AdjustMinMax(this Axis axis, double rate)
        {
            var values = axis.Chart.Series.Where(s => s.Active && s.Count > 0 && (axis.Horizontal ? s.GetHorizAxis : s.GetVertAxis) == axis)
                .SelectMany(s => axis.Horizontal ? s.XValues : s.YValues).Where(v => double.IsNaN(v).Not()).ToList();
            if (values.Count == 0) { return; }
            var min = values.Min();
            var max = values.Max();
            var margin = max > min ? (max - min) * rate : Math.Max(Math.Abs(max) * rate, 1);
            axis.SetMinMax(min - margin, max + margin);
        }

        /// <summary>Returns the axis to following its series.</summary>
        public static void AdjustLimit(this Axis axis)
        {
            axis.Automatic = true;
            axis.AutomaticMinimum = true;
            axis.AutomaticMaximum = true;
            axis.Chart?.Invalidate();
        }

        /// <summary>A line across the plot at the value of the axis.</summary>
        public static ColorLine AddLineTool(this Axis axis, double value, Color color)
        {
            var line = new ColorLine { Axis = axis, Value = value, AllowDrag = false };
            line.Pen.Color = color;
            axis.Chart.Tools.Add(line);
            return line;
        }

        public static void SetAllFontName(this Axis axis, string name)
        {
            axis.Labels.Font.Name = name;
            axis.Title.Font.Name = name;
        }

        public static void SetAllFontSize(this Axis axis, float size)
        {
            axis.Labels.Font.SizeFloat = size;
            axis.Title.Font.SizeFloat = size;
        }

        /// <summary>The axis label for a value.</summary>
        public static string LabelTextFor(this Axis axis, double value)
            => axis.Labels.DateTimeFormat.IsNullOrEmpty()
                ? value.ToString(axis.Labels.ValueFormat, CultureInfo.CurrentCulture)
                : DateTime.FromOADate(value).ToString(axis.Labels.DateTimeFormat, CultureInfo.CurrentCulture);
    }

    public static class SeriesMixIn
    {
        public static T TagOrDefault<T>(this Series series, T def = default) => series.Tag is T t ? t : def;

        /// <summary>Shows NaN values as gaps.</summary>
        public static void SetNullIfNaN(this Series series)
        {
            for (int i = 0; i < series.Count; i++)
            {
                if (double.IsNaN(series.YValues[i]))
                {
                    while (series.Colors.Count <= i) { series.Colors.Add(Color.Empty); }
                    series.Colors[i] = Color.Transparent;
                }
            }
        }
    }

    public static class ZoomMixIn
    {
        /// <summary>The program's zoom settings: drag with the left button, a dashed frame, no animation.</summary>
        public static void SetParam(this Zoom zoom)
        {
            zoom.Allow = true;
            zoom.Animated = false;
            zoom.History = true;
            zoom.MinPixels = 16;
            zoom.Pen.Color = Color.Black;
            zoom.Brush.Visible = false;
        }
    }

    public static class TChartMixIn
    {
        public static Color GetStandardBarColor(TChartEx chart, int index) => chart.GetStandardBarColor(index);
    }
}
