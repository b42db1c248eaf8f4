// Stand-in for the chart control's series (Steema.TeeChart.Styles): each series keeps its points
// (x, y, label, colour) and draws itself plainly on the chart's axes.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Drawing;
using System.Globalization;
using System.Linq;
using Steema.TeeChart.Drawing;

namespace Steema.TeeChart.Styles
{
    public enum VerticalAxis { Left, Right, Both, Custom }
    public enum HorizontalAxis { Bottom, Top, Both, Custom }
    public enum MultiBars { None, Side, Stacked, Stacked100, SideAll, SelfStack }
    public enum MarksStyles { Value, Percent, Label, LabelPercent, LabelValue, Legend, PercentTotal, LabelPercentTotal, XValue, XY }
    public enum PointerStyles { Rectangle, Circle, Triangle, DownTriangle, Cross, DiagCross, Star, Diamond, SmallDot, Nothing, Sphere }
    public enum ShapeStyles { Rectangle, Circle, VertLine, HorizLine, Triangle, DownTriangle, Line, Diamond, Cube, Cross, DiagCross, Star, Pyramid, InvertPyramid }
    public enum PieOtherStyles { None, BelowPercent, BelowValue }
    public enum MultiPies { Automatic, Manual, Disabled }
    public enum ValueListOrder { None, Ascending, Descending }
    public enum ErrorStyles { Left, Right, LeftRight, Top, Bottom, TopBottom }

    public enum BarStyles { Rectangle, Pyramid, InvPyramid, Cilinder, Ellipse, Arrow, RectGradient, Cone }

    /// <summary>The values of one dimension of a series.</summary>
    public class ValueList : IEnumerable<double>
    {
        internal readonly List<double> Items = new List<double>();

        public ValueList(string name = "") { Name = name; }

        public string Name { get; set; }
        /// <summary>The field the values come from (a caption here).</summary>
        public string DataMember { get; set; } = "";
        public ValueListOrder Order { get; set; }
        public bool DateTime { get; set; }
        public int Count => Items.Count;
        public double this[int index] { get => Items[index]; set => Items[index] = value; }
        /// <summary>The values as an array; setting it replaces them all.</summary>
        public double[] Value
        {
            get => Items.ToArray();
            set { Items.Clear(); if (value != null) { Items.AddRange(value); } }
        }
        public double First => Items.Count > 0 ? Items[0] : 0;
        public double Last => Items.Count > 0 ? Items[Items.Count - 1] : 0;
        public double Maximum => Items.Where(x => !double.IsNaN(x)).DefaultIfEmpty(0).Max();
        public double Minimum => Items.Where(x => !double.IsNaN(x)).DefaultIfEmpty(0).Min();
        public double Total => Items.Where(x => !double.IsNaN(x)).Sum();
        public int IndexOf(double value) => Items.IndexOf(value);
        public IEnumerator<double> GetEnumerator() => Items.GetEnumerator();
        IEnumerator IEnumerable.GetEnumerator() => GetEnumerator();
    }

    /// <summary>A list of texts (point labels).</summary>
    public class StringList : List<string>
    {
    }

    public class SeriesMarks
    {
        public bool Visible { get; set; }
        public MarksStyles Style { get; set; }
        public ChartFont Font { get; } = new ChartFont();
        public ChartBrush Brush { get; } = new ChartBrush();
        public ChartPen Pen { get; } = new ChartPen();
        public bool Transparent { get; set; }
        public int Angle { get; set; }
        public int ArrowLength { get; set; } = 8;
        public bool Clip { get; set; }
        public Color Color { get => Brush.Color; set => Brush.Color = value; }
        public Bevel Bevel { get; } = new Bevel();
        /// <summary>Marks text may wrap onto several lines (kept; the text is drawn as given).</summary>
        public bool MultiLine { get; set; }
        /// <summary>The legend symbol drawn beside a mark (kept, not drawn).</summary>
        public MarksSymbol Symbol { get; } = new MarksSymbol();
    }

    /// <summary>The small symbol beside a series mark.</summary>
    public class MarksSymbol
    {
        public bool Visible { get; set; }
        public Bevel Bevel { get; } = new Bevel();
    }

    public class SeriesPointer
    {
        public bool Visible { get; set; }
        public PointerStyles Style { get; set; }
        public int HorizSize { get; set; } = 4;
        public int VertSize { get; set; } = 4;
        public ChartBrush Brush { get; } = new ChartBrush { Color = Color.Empty };
        public ChartPen Pen { get; } = new ChartPen();
        public Color Color { get => Brush.Color; set => Brush.Color = value; }
        public bool InflateMargins { get; set; }
        public int Transparency { get; set; }
    }

    /// <summary>A series: points (x, y, label, colour) drawn on its axes.</summary>
    public abstract class Series
    {
        protected Series() { }

        protected Series(Chart chart)
        {
            chart?.Series.Add(this);
        }

        TChart _Chart;
        Color _Color = Color.Empty;
        static int _ColorIndex;
        static readonly Color[] Palette =
        {
            Color.Red, Color.Green, Color.Yellow, Color.Blue, Color.White, Color.Gray, Color.Fuchsia, Color.Teal,
            Color.Navy, Color.Maroon, Color.Lime, Color.Olive, Color.Purple, Color.Silver, Color.Aqua, Color.Black,
        };

        /// <summary>The chart showing the series; setting it moves the series there.</summary>
        public TChart Chart
        {
            get => _Chart;
            set
            {
                if (_Chart == value) { return; }
                if (value == null) { _Chart?.Series.Remove(this); }
                else { value.Series.Add(this); }
            }
        }

        internal void SetChart(TChart chart) => _Chart = chart;

        public TChart ParentChart { get => Chart; set => Chart = value; }

        public string Title { get; set; } = "";
        public bool Active { get; set; } = true;
        public bool Visible { get => Active; set => Active = value; }
        public bool ShowInLegend { get; set; } = true;
        public bool ColorEach { get; set; }
        public object Tag { get; set; }
        public int Transparency { get; set; }
        public int Cursor { get; set; }
        /// <summary>When false, adding points does not redraw the chart (it redraws on Refresh).</summary>
        public bool AutoRepaint { get; set; } = true;
        public Color Color
        {
            get
            {
                if (_Color.IsEmpty) { _Color = Palette[_ColorIndex++ % Palette.Length]; }
                return _Color;
            }
            set => _Color = value;
        }
        public ValueList XValues { get; } = new ValueList("X");
        public ValueList YValues { get; } = new ValueList("Y");
        public ValueList NotMandatoryValueList => XValues;
        public ValueList MandatoryValueList => YValues;
        StringList _Labels = new StringList();

        /// <summary>The points' labels; a list given here replaces them.</summary>
        public StringList Labels
        {
            get => _Labels;
            set
            {
                _Labels = value ?? new StringList();
                Invalidate();
            }
        }
        public List<Color> Colors { get; } = new List<Color>();
        public SeriesMarks Marks { get; } = new SeriesMarks();
        public ChartPen Pen { get; } = new ChartPen();
        public ChartBrush Brush { get; } = new ChartBrush();
        public VerticalAxis VertAxis { get; set; } = VerticalAxis.Left;
        public HorizontalAxis HorizAxis { get; set; } = HorizontalAxis.Bottom;
        public Axis CustomVertAxis { get; set; }
        public Axis CustomHorizAxis { get; set; }
        public object DataSource { get; set; }
        public string ValueFormat { get; set; } = "#,##0.###";
        public string PercentFormat { get; set; } = "##0.## %";
        public int Count => YValues.Count;
        public bool IsNull(int index) => double.IsNaN(YValues[index]);

        /// <summary>X then Y values.</summary>
        public ValueList[] ValuesLists => new[] { XValues, YValues };

        /// <summary>The colour of the point.</summary>
        public Color ValueColor(int index) => ValueColorOf(index);

        /// <summary>The X value at a pixel.</summary>
        public double XScreenToValue(int x) => GetHorizAxis.CalcPosPoint(x);

        public double YScreenToValue(int y) => GetVertAxis.CalcPosPoint(y);

        /// <summary>The mouse came over (or left) a point of the series.</summary>
        public event EventHandler MouseEnter = delegate { };
        public event EventHandler MouseLeave = delegate { };
        public event System.Windows.Forms.MouseEventHandler DblClick = delegate { };

        internal bool MouseIsOver { get; set; }
        internal void RaiseMouseEnter() => MouseEnter(this, EventArgs.Empty);
        internal void RaiseMouseLeave() => MouseLeave(this, EventArgs.Empty);
        internal void RaiseDblClick(System.Windows.Forms.MouseEventArgs e) => DblClick(this, e);

        public Axis GetVertAxis => CustomVertAxis ?? (VertAxis == VerticalAxis.Right ? Chart.Axes.Right : Chart.Axes.Left);
        public Axis GetHorizAxis => CustomHorizAxis ?? (HorizAxis == HorizontalAxis.Top ? Chart.Axes.Top : Chart.Axes.Bottom);

        public double MaxXValue() => XValues.Maximum;
        public double MinXValue() => XValues.Minimum;
        public double MaxYValue() => YValues.Maximum;
        public double MinYValue() => YValues.Minimum;

        internal virtual IEnumerable<double> XRangeValues() => XValues;
        internal virtual IEnumerable<double> YRangeValues() => YValues;

        internal Color ValueColorOf(int index)
            => index < Colors.Count && Colors[index].IsEmpty == false ? Colors[index] : (ColorEach ? Palette[index % Palette.Length] : Color);

        #region Add

        /// <summary>
        /// Points are appended in call order and XValues.Order is never read, whereas TeeChart by
        /// default keeps X values ascending and inserts each new point at its sorted place.
        /// </summary>
        public int Add(double x, double y, string text, Color color)
        {
            XValues.Items.Add(x);
            YValues.Items.Add(y);
            Labels.Add(text ?? "");
            Colors.Add(color);
            _Chart?.Invalidate();
            return Count - 1;
        }

        public int Add(double value) => Add(Count, value, "", Color.Empty);
        public int Add(double value, string text) => Add(Count, value, text, Color.Empty);
        public int Add(double value, Color color) => Add(Count, value, "", color);
        public int Add(double value, string text, Color color) => Add(Count, value, text, color);
        public int Add(double x, double y) => Add(x, y, "", Color.Empty);
        public int Add(double x, double y, Color color) => Add(x, y, "", color);
        public int Add(double x, double y, string text) => Add(x, y, text, Color.Empty);
        public int Add(DateTime x, double y) => Add(x.ToOADate(), y, "", Color.Empty);
        public int Add(DateTime x, double y, Color color) => Add(x.ToOADate(), y, "", color);
        public int Add(DateTime x, double y, string text) => Add(x.ToOADate(), y, text, Color.Empty);
        public int Add(DateTime x, double y, string text, Color color) => Add(x.ToOADate(), y, text, color);
        public int Add(string text, double y) => Add(Count, y, text, Color.Empty);

        /// <summary>Adds y values (x = 0, 1, 2, ...).</summary>
        public void Add(IList values)
        {
            foreach (var v in values) { Add(Convert.ToDouble(v, CultureInfo.InvariantCulture)); }
        }

        /// <summary>Adds points from two lists of equal length.</summary>
        public void Add(IList xValues, IList yValues)
        {
            for (int i = 0; i < Math.Min(xValues.Count, yValues.Count); i++)
            {
                var x = xValues[i] is DateTime d ? d.ToOADate() : Convert.ToDouble(xValues[i], CultureInfo.InvariantCulture);
                Add(x, Convert.ToDouble(yValues[i], CultureInfo.InvariantCulture));
            }
        }

        public int AddXY(double x, double y) => Add(x, y);
        public int AddXY(double x, double y, string text, Color color) => Add(x, y, text, color);
        public int AddNull() => Add(Count, double.NaN, "", Color.Transparent);
        public int AddNull(double x) => Add(x, double.NaN, "", Color.Transparent);
        public int AddNullXY(double x, double y) => Add(x, double.NaN, "", Color.Transparent);

        public void Delete(int index)
        {
            XValues.Items.RemoveAt(index);
            YValues.Items.RemoveAt(index);
            if (index < Labels.Count) { Labels.RemoveAt(index); }
            if (index < Colors.Count) { Colors.RemoveAt(index); }
            _Chart?.Invalidate();
        }

        public virtual void Clear()
        {
            XValues.Items.Clear();
            YValues.Items.Clear();
            Labels.Clear();
            Colors.Clear();
            _Chart?.Invalidate();
        }

        public void Invalidate() => _Chart?.Invalidate();

        public void Repaint() => _Chart?.Invalidate();

        /// <summary>
        /// Empty here, so every Add between BeginUpdate and EndUpdate still invalidates the chart;
        /// in TeeChart, BeginUpdate holds back repaints until EndUpdate.
        /// </summary>
        public void BeginUpdate() { }

        public void EndUpdate() => _Chart?.Invalidate();

        #endregion

        #region Positions

        public int CalcXPos(int index) => GetHorizAxis.CalcPosValue(XValues[index]);
        public int CalcYPos(int index) => GetVertAxis.CalcPosValue(YValues[index]);
        public int CalcXPosValue(double value) => GetHorizAxis.CalcPosValue(value);
        public int CalcYPosValue(double value) => GetVertAxis.CalcPosValue(value);

        /// <summary>The index of the point at (x, y), or -1.</summary>
        public virtual int Clicked(int x, int y)
        {
            if (Chart == null) { return -1; }
            for (int i = 0; i < Count; i++)
            {
                if (IsNull(i)) { continue; }
                if (Math.Abs(CalcXPos(i) - x) <= 4 && Math.Abs(CalcYPos(i) - y) <= 4) { return i; }
            }
            return -1;
        }

        public int Clicked(Point p) => Clicked(p.X, p.Y);

        /// <summary>Whether (x, y) is on the series (a shape: inside it; others: on one of its points).</summary>
        public bool IsHit(int x, int y)
        {
            if (this is Shape s && Chart != null)
            {
                int x0 = GetHorizAxis.CalcPosValue(s.X0), x1 = GetHorizAxis.CalcPosValue(s.X1);
                int y0 = GetVertAxis.CalcPosValue(s.Y0), y1 = GetVertAxis.CalcPosValue(s.Y1);
                return Rectangle.FromLTRB(Math.Min(x0, x1), Math.Min(y0, y1), Math.Max(x0, x1), Math.Max(y0, y1)).Contains(x, y);
            }
            return Clicked(x, y) >= 0;
        }

        #endregion

        internal abstract void Draw(Graphics3D g, Rectangle rect);

        internal void DrawMarks(Graphics3D g)
        {
            using (var f = Marks.Font.Create())
            using (var b = new SolidBrush(Marks.Font.Color))
            {
                for (int i = 0; i < Count; i++)
                {
                    if (IsNull(i)) { continue; }
                    // Marks are drawn as bare text centred over the point: frame, brush, pen,
                    // bevel, angle, arrow line and symbol are not drawn, and every style other
                    // than Label and Legend shows the Y value. TeeChart instead draws a framed
                    // mark with an arrow and formats each style, such as percent, label with
                    // value, or X value.
                    var text = Marks.Style == MarksStyles.Label || Marks.Style == MarksStyles.Legend
                        ? (i < Labels.Count ? Labels[i] : "")
                        : YValues[i].ToString(ValueFormat, CultureInfo.CurrentCulture);
                    var size = g.Graphics.MeasureString(text, f);
                    g.Graphics.DrawString(text, f, b, CalcXPos(i) - size.Width / 2, CalcYPos(i) - size.Height - Marks.ArrowLength);
                }
            }
        }

        protected IEnumerable<List<PointF>> Runs()
        {
            var run = new List<PointF>();
            for (int i = 0; i < Count; i++)
            {
                if (IsNull(i))
                {
                    if (run.Count > 0) { yield return run; }
                    run = new List<PointF>();
                    continue;
                }
                run.Add(new PointF(CalcXPos(i), CalcYPos(i)));
            }
            if (run.Count > 0) { yield return run; }
        }

        protected void DrawPointers(Graphics3D g, SeriesPointer pointer)
        {
            if (pointer.Visible == false || pointer.Style == PointerStyles.Nothing) { return; }
            for (int i = 0; i < Count; i++)
            {
                if (IsNull(i)) { continue; }
                var r = new Rectangle(CalcXPos(i) - pointer.HorizSize, CalcYPos(i) - pointer.VertSize, pointer.HorizSize * 2, pointer.VertSize * 2);
                var color = pointer.Brush.Color.IsEmpty ? ValueColorOf(i) : pointer.Brush.Color;
                using (var b = new SolidBrush(color))
                {
                    // Only Circle, Sphere and SmallDot are drawn round; triangles, crosses, stars,
                    // diamonds and the other styles are filled as rectangles, and the outline is
                    // always a rectangle. TeeChart draws each pointer style's own shape.
                    if (pointer.Style == PointerStyles.Circle || pointer.Style == PointerStyles.Sphere || pointer.Style == PointerStyles.SmallDot) { g.Graphics.FillEllipse(b, r); }
                    else { g.Graphics.FillRectangle(b, r); }
                }
                if (pointer.Pen.Visible)
                {
                    using (var p = pointer.Pen.Create()) { g.Graphics.DrawRectangle(p, r); }
                }
            }
        }
    }

    /// <summary>Points joined by lines.</summary>
    public class CustomLine : Series
    {
        public CustomLine() { }
        public CustomLine(Chart chart) : base(chart) { }

        public ChartPen LinePen { get; } = new ChartPen { Width = 1 };
        public SeriesPointer Pointer { get; } = new SeriesPointer();
        public bool Stairs { get; set; }
        public bool Smoothed { get; set; }
        public bool ClickableLine { get; set; } = true;
        public bool TreatNulls { get; set; }
        public bool Dark3D { get; set; }

        internal override void Draw(Graphics3D g, Rectangle rect)
        {
            // Smoothed is not read, so the lines are always straight segments between points,
            // whereas TeeChart draws a smoothed curve through the points when it is set.
            if (LinePen.Visible)
            {
                using (var p = new Pen(Color, Math.Max(LinePen.Width, 1)) { DashStyle = LinePen.Style })
                {
                    foreach (var run in Runs().Where(x => x.Count >= 2))
                    {
                        var pts = run;
                        if (Stairs)
                        {
                            pts = new List<PointF>();
                            for (int i = 0; i < run.Count; i++)
                            {
                                if (i > 0) { pts.Add(new PointF(run[i].X, run[i - 1].Y)); }
                                pts.Add(run[i]);
                            }
                        }
                        g.Graphics.DrawLines(p, pts.ToArray());
                    }
                }
            }
            DrawPointers(g, Pointer);
        }
    }

    public class Line : CustomLine
    {
        public Line() { }
        public Line(Chart chart) : base(chart) { }
    }

    public class FastLine : CustomLine
    {
        public FastLine() { Pointer.Visible = false; }
        public FastLine(Chart chart) : base(chart) { Pointer.Visible = false; }
    }

    public class Points : CustomLine
    {
        public Points()
        {
            LinePen.Visible = false;
            Pointer.Visible = true;
        }

        public Points(Chart chart) : base(chart)
        {
            LinePen.Visible = false;
            Pointer.Visible = true;
        }
    }

    /// <summary>Lines with the area under them filled.</summary>
    public class Area : CustomLine
    {
        public Area() { }
        public Area(Chart chart) : base(chart) { }

        public ChartPen AreaLines { get; } = new ChartPen { Visible = false };
        public ChartBrush AreaBrush { get; } = new ChartBrush();
        public MultiAreas MultiArea { get; set; }

        internal override void Draw(Graphics3D g, Rectangle rect)
        {
            var bottom = GetVertAxis.CalcPosValue(Math.Max(GetVertAxis.MinValue, 0));
            // AreaBrush, AreaLines and MultiArea are not read: each area is filled in the series
            // colour from its own points down to zero, or to the axis minimum when that is above
            // zero, with no stacking. TeeChart stacks areas when MultiArea is Stacked or
            // Stacked100.
            using (var b = new SolidBrush(Color.FromArgb(Math.Max(0, 255 - Transparency * 255 / 100), Color)))
            {
                foreach (var run in Runs().Where(x => x.Count >= 2))
                {
                    var pts = new List<PointF>(run) { new PointF(run.Last().X, bottom), new PointF(run[0].X, bottom) };
                    g.Graphics.FillPolygon(b, pts.ToArray());
                }
            }
            base.Draw(g, rect);
        }
    }

    public enum MultiAreas { None, Stacked, Stacked100 }

    /// <summary>Vertical bars.</summary>
    public class Bar : Series
    {
        public Bar() { }
        public Bar(Chart chart) : base(chart) { }

        public MultiBars MultiBar { get; set; } = MultiBars.Side;
        public int BarWidthPercent { get; set; } = 70;
        public int CustomBarWidth { get; set; }
        public bool SideMargins { get; set; } = true;
        public BarStyles BarStyle { get; set; }
        public bool Dark3D { get; set; }
        public int OffsetPercent { get; set; }
        /// <summary>The value a null point takes.</summary>
        public double DefaultNullValue { get; set; }

        /// <summary>Leaves the bar of the point undrawn (a zero-height bar would show a sliver).</summary>
        public void DrawHiddenValue(int index, ref double xAxisInterval, ref double percentSize, int unused, Axis axis)
        {
            while (Colors.Count <= index) { Colors.Add(Color.Empty); }
            Colors[index] = Color.Transparent;
            Invalidate();
        }
        public bool UseOrigin { get; set; } = true;
        public double Origin { get; set; }

        internal override IEnumerable<double> YRangeValues()
        {
            if (MultiBar == MultiBars.Stacked && Chart != null)
            {
                var bars = Chart.Series.OfType<Bar>().Where(x => x.Active).ToList();
                return Enumerable.Range(0, Count).Select(i => bars.Where(b => b.Count > i && !double.IsNaN(b.YValues[i])).Sum(b => b.YValues[i])).Append(0);
            }
            return YValues.Items.Append(UseOrigin ? Origin : YValues.Minimum);
        }

        internal override IEnumerable<double> XRangeValues()
            => Count == 0 ? XValues : XValues.Items.Append(XValues.Minimum - 0.5).Append(XValues.Maximum + 0.5);

        protected virtual bool Horizontal => false;

        internal override void Draw(Graphics3D g, Rectangle rect)
        {
            var bars = Chart.Series.OfType<Bar>().Where(x => x.Active && x.GetType() == GetType()).ToList();
            var side = MultiBar == MultiBars.Side || MultiBar == MultiBars.SideAll ? bars.Count : 1;
            var index = MultiBar == MultiBars.Side || MultiBar == MultiBars.SideAll ? bars.IndexOf(this) : 0;
            var catAxis = Horizontal ? GetVertAxis : GetHorizAxis;
            var valAxis = Horizontal ? GetHorizAxis : GetVertAxis;
            var cats = Horizontal ? YValues : XValues;
            var vals = Horizontal ? XValues : YValues;
            double step = 1;
            if (Count >= 2) { step = Enumerable.Range(1, Count - 1).Select(i => Math.Abs(cats[i] - cats[i - 1])).Where(x => x > 0).DefaultIfEmpty(1).Min(); }
            var full = Math.Abs(catAxis.CalcPosValue(step) - catAxis.CalcPosValue(0));
            var width = CustomBarWidth > 0 ? CustomBarWidth : Math.Max(1, full * BarWidthPercent / 100 / side);
            for (int i = 0; i < Count; i++)
            {
                if (double.IsNaN(vals[i])) { continue; }
                double baseValue = 0;
                // Only Stacked builds on the earlier bars; Stacked100 and SelfStack are drawn like
                // None, one bar per point with no offset. TeeChart scales Stacked100 bars so that
                // each point's stack fills 100%.
                if (MultiBar == MultiBars.Stacked) { baseValue = bars.Take(bars.IndexOf(this)).Where(b => b.Count > i && !double.IsNaN(b.YValues[i])).Sum(b => b.YValues[i]); }
                var c = catAxis.CalcPosValue(cats[i]) - width * side / 2 + index * width;
                var v0 = valAxis.CalcPosValue(baseValue + (UseOrigin ? Origin : 0));
                var v1 = valAxis.CalcPosValue(baseValue + vals[i]);
                var r = Horizontal
                    ? Rectangle.FromLTRB(Math.Min(v0, v1), c, Math.Max(v0, v1), c + width)
                    : Rectangle.FromLTRB(c, Math.Min(v0, v1), c + width, Math.Max(v0, v1));
                var color = ValueColorOf(i);
                if (color.A == 0) { continue; }
                // Every bar is a flat filled rectangle whatever BarStyle and Dark3D say, whereas
                // TeeChart draws pyramids, cylinders, cones and gradient bars for those styles.
                using (var b = new SolidBrush(color)) { g.Graphics.FillRectangle(b, r); }
                if (Pen.Visible) { using (var p = Pen.Create()) { g.Graphics.DrawRectangle(p, r); } }
            }
        }

        public override int Clicked(int x, int y)
        {
            for (int i = 0; i < Count; i++)
            {
                if (IsNull(i)) { continue; }
                var px = CalcXPos(i);
                var py = CalcYPos(i);
                var p0 = GetVertAxis.CalcPosValue(0);
                if (Horizontal.Not() && Math.Abs(px - x) <= 8 && y >= Math.Min(py, p0) && y <= Math.Max(py, p0)) { return i; }
                if (Horizontal && Math.Abs(py - y) <= 8) { return i; }
            }
            return -1;
        }
    }

    public class HorizBar : Bar
    {
        public HorizBar() { }
        public HorizBar(Chart chart) : base(chart) { }

        protected override bool Horizontal => true;
    }

    /// <summary>A round series: its centre and radii (pixels) from the last drawing.</summary>
    public abstract class Circular : Series
    {
        protected Circular() { }
        protected Circular(Chart chart) : base(chart) { }

        public int XRadius { get; protected set; }
        public int YRadius { get; protected set; }
        public int CircleXCenter { get; protected set; }
        public int CircleYCenter { get; protected set; }
        public bool UniqueCustomRadius { get; set; }
        public int CustomXRadius { get; set; }
        public int CustomYRadius { get; set; }
        public int RotationAngle { get; set; }

        /// <summary>The pixel at an angle (radians, counter-clockwise from 3 o'clock) and radii.</summary>
        public void AngleToPos(double angle, double xRadius, double yRadius, out int x, out int y)
        {
            x = CircleXCenter + (int)Math.Round(xRadius * Math.Cos(angle));
            y = CircleYCenter - (int)Math.Round(yRadius * Math.Sin(angle));
        }

        /// <summary>The angle (radians, 0 to 2π, counter-clockwise from 3 o'clock) of a pixel.</summary>
        public double PointToAngle(int x, int y)
        {
            var a = Math.Atan2(CircleYCenter - y, x - CircleXCenter);
            return a < 0 ? a + 2 * Math.PI : a;
        }
    }

    /// <summary>A pie of the y values.</summary>
    public class Pie : Circular
    {
        public Pie() { ColorEach = true; }
        public Pie(Chart chart) : base(chart) { ColorEach = true; }

        /// <summary>The angles of a slice (radians).</summary>
        public class PieAngle
        {
            public double StartAngle { get; set; }
            public double EndAngle { get; set; }
            public double MidAngle => (StartAngle + EndAngle) / 2;
            public bool Contains(double angle) => angle >= StartAngle && angle <= EndAngle;
        }

        public class PieMarks
        {
            public int LegSize { get; set; }
            public bool VertCenter { get; set; }
        }

        public PieMarks MarksPie { get; } = new PieMarks();
        public string LabelMember { get; set; } = "";

        /// <summary>The slices' angles from the last drawing.</summary>
        public PieAngle[] Angles { get; private set; } = new PieAngle[0];

        public bool Circled { get; set; } = true;
        public PieOtherSlice OtherSlice { get; } = new PieOtherSlice();
        public MultiPies MultiPie { get; set; }
        public int ExplodeBiggest { get; set; }

        internal override IEnumerable<double> XRangeValues() => Enumerable.Empty<double>();
        internal override IEnumerable<double> YRangeValues() => Enumerable.Empty<double>();

        internal override void Draw(Graphics3D g, Rectangle rect)
        {
            var total = YValues.Total;
            var size = Math.Min(rect.Width, rect.Height) - 10;
            if (UniqueCustomRadius && CustomXRadius > 0) { size = CustomXRadius * 2; }
            var r = new Rectangle(rect.Left + (rect.Width - size) / 2, rect.Top + (rect.Height - size) / 2, size, size);
            XRadius = YRadius = size / 2;
            CircleXCenter = r.Left + size / 2;
            CircleYCenter = r.Top + size / 2;
            var angles = new PieAngle[Count];
            double start = RotationAngle * Math.PI / 180;
            // OtherSlice, ExplodeBiggest, Circled and Marks are not read: every slice is drawn at
            // full radius with no outline or marks, and the pie is always round. TeeChart groups
            // small values into the other slice when its Style is set, moves the biggest slice out
            // and draws slice marks.
            for (int i = 0; i < Count; i++)
            {
                var v = IsNull(i) || total <= 0 ? 0 : Math.Max(YValues[i], 0);
                var sweep = v / Math.Max(total, 1e-300) * 2 * Math.PI;
                angles[i] = new PieAngle { StartAngle = start, EndAngle = start + sweep };
                if (sweep > 0)
                {
                    // GDI+ angles run clockwise from 3 o'clock, in degrees.
                    using (var b = new SolidBrush(ValueColorOf(i)))
                    {
                        g.Graphics.FillPie(b, r, (float)(-(start + sweep) * 180 / Math.PI), (float)(sweep * 180 / Math.PI));
                    }
                }
                start += sweep;
            }
            Angles = angles;
        }
    }

    public class PieOtherSlice
    {
        public PieOtherStyles Style { get; set; }
        public double Value { get; set; }
        public string Text { get; set; } = "";
        public Color Color { get; set; } = Color.Gray;
    }

    /// <summary>A shape from (X0, Y0) to (X1, Y1) in axis values.</summary>
    public class Shape : Series
    {
        public Shape() { }
        public Shape(Chart chart) : base(chart) { }

        public ShapeStyles Style { get; set; }
        public double X0 { get; set; }
        public double Y0 { get; set; }
        public double X1 { get; set; }
        public double Y1 { get; set; }
        /// <summary>The lines written in the shape.</summary>
        public string[] Text { get; set; } = new string[0];
        public bool Transparent { get; set; }
        public ChartFont Font { get; } = new ChartFont();

        internal override IEnumerable<double> XRangeValues() => new[] { X0, X1 };
        internal override IEnumerable<double> YRangeValues() => new[] { Y0, Y1 };

        internal override void Draw(Graphics3D g, Rectangle rect)
        {
            int x0 = GetHorizAxis.CalcPosValue(X0), x1 = GetHorizAxis.CalcPosValue(X1);
            int y0 = GetVertAxis.CalcPosValue(Y0), y1 = GetVertAxis.CalcPosValue(Y1);
            var r = Rectangle.FromLTRB(Math.Min(x0, x1), Math.Min(y0, y1), Math.Max(x0, x1), Math.Max(y0, y1));
            if (Transparent == false && Brush.Visible)
            {
                using (var b = new SolidBrush(Color))
                {
                    // Only Circle and Rectangle are filled, and all other styles except the line
                    // styles are outlined as plain rectangles, unlike TeeChart, which fills and
                    // outlines triangles, diamonds, stars and the rest in their own shapes.
                    if (Style == ShapeStyles.Circle) { g.Graphics.FillEllipse(b, r); }
                    else if (Style == ShapeStyles.Rectangle) { g.Graphics.FillRectangle(b, r); }
                }
            }
            if (Pen.Visible)
            {
                using (var p = Pen.Create())
                {
                    switch (Style)
                    {
                        case ShapeStyles.Circle: g.Graphics.DrawEllipse(p, r); break;
                        case ShapeStyles.VertLine: g.Graphics.DrawLine(p, (r.Left + r.Right) / 2, r.Top, (r.Left + r.Right) / 2, r.Bottom); break;
                        case ShapeStyles.HorizLine: g.Graphics.DrawLine(p, r.Left, (r.Top + r.Bottom) / 2, r.Right, (r.Top + r.Bottom) / 2); break;
                        case ShapeStyles.Line: g.Graphics.DrawLine(p, x0, y0, x1, y1); break;
                        default: g.Graphics.DrawRectangle(p, r); break;
                    }
                }
            }
            if (Text.Length > 0)
            {
                using (var f = Font.Create())
                using (var b = new SolidBrush(Font.Color))
                {
                    g.Graphics.DrawString(string.Join("\n", Text), f, b, r, new StringFormat { Alignment = StringAlignment.Center, LineAlignment = StringAlignment.Center });
                }
            }
        }
    }

    /// <summary>Bars with an error whisker.</summary>
    public class ErrorBar : Bar
    {
        public ErrorBar() { }
        public ErrorBar(Chart chart) : base(chart) { }

        public ValueList ErrorValues { get; } = new ValueList("Error");
        public ErrorStyles ErrorStyle { get; set; } = ErrorStyles.Top;
        public int ErrorWidth { get; set; } = 100;
        public ChartPen ErrorPen { get; } = new ChartPen();

        public int Add(double x, double y, double error, Color color)
        {
            ErrorValues.Items.Add(error);
            return Add(x, y, "", color);
        }

        public int Add(double x, double y, double error) => Add(x, y, error, Color.Empty);

        public override void Clear()
        {
            ErrorValues.Items.Clear();
            base.Clear();
        }

        internal override IEnumerable<double> YRangeValues()
            => base.YRangeValues().Concat(Enumerable.Range(0, Count).Select(i => YValues[i] + (i < ErrorValues.Count ? ErrorValues[i] : 0)));

        internal override void Draw(Graphics3D g, Rectangle rect)
        {
            base.Draw(g, rect);
            using (var p = ErrorPen.Create())
            {
                for (int i = 0; i < Count && i < ErrorValues.Count; i++)
                {
                    if (IsNull(i)) { continue; }
                    var x = CalcXPos(i);
                    var y0 = CalcYPos(i);
                    // Only Bottom points the whisker down; TopBottom and the Left and Right styles
                    // draw just the upper whisker, and ErrorWidth is ignored, so the cap always
                    // spans 8 pixels. TeeChart draws both whiskers for TopBottom and sizes the cap
                    // by ErrorWidth.
                    var sign = ErrorStyle == ErrorStyles.Bottom ? -1 : 1;
                    var y1 = GetVertAxis.CalcPosValue(YValues[i] + sign * ErrorValues[i]);
                    g.Graphics.DrawLine(p, x, y0, x, y1);
                    g.Graphics.DrawLine(p, x - 4, y1, x + 4, y1);
                }
            }
        }
    }

    /// <summary>An error series: only the whiskers of <see cref="ErrorBar"/>, from each point's value up or down by its error.</summary>
    public class Error : ErrorBar
    {
        public Error() { ErrorStyle = ErrorStyles.TopBottom; }
        public Error(Chart chart) : base(chart) { ErrorStyle = ErrorStyles.TopBottom; }

        internal override void Draw(Graphics3D g, Rectangle rect)
        {
            using (var p = ErrorPen.Create())
            {
                for (int i = 0; i < Count && i < ErrorValues.Count; i++)
                {
                    if (IsNull(i)) { continue; }
                    var x = CalcXPos(i);
                    var y0 = CalcYPos(i);
                    var half = Math.Max(2, (CustomBarWidth > 0 ? CustomBarWidth : ErrorWidth / 10) / 2);
                    foreach (var sign in ErrorStyle == ErrorStyles.Top ? new[] { 1 } : ErrorStyle == ErrorStyles.Bottom ? new[] { -1 } : new[] { 1, -1 })
                    {
                        var y1 = GetVertAxis.CalcPosValue(YValues[i] + sign * ErrorValues[i]);
                        g.Graphics.DrawLine(p, x, y0, x, y1);
                        g.Graphics.DrawLine(p, x - half, y1, x + half, y1);
                    }
                }
            }
        }
    }

    /// <summary>A 3D surface of (x, y, z) points, drawn here as its points seen from above.</summary>
    public class Surface : Series
    {
        public Surface() { }
        public Surface(Chart chart) : base(chart) { }

        public ValueList ZValues { get; } = new ValueList("Z");
        public bool UseColorRange { get; set; } = true;
        public bool UsePalette { get; set; }
        public Color StartColor { get; set; } = Color.Blue;
        public Color EndColor { get; set; } = Color.Red;
        public Color MidColor { get; set; } = Color.Empty;
        public bool SmoothPalette { get; set; }

        readonly List<(double From, double To, Color Color)> _Ranges = new List<(double, double, Color)>();

        /// <summary>Points whose value (of the list) lies from..from+width get the colour.</summary>
        public void ColorRange(ValueList list, double from, double width, Color color)
        {
            _Ranges.Add((from, from + width, color));
            Invalidate();
        }
        public bool WireFrame { get; set; }
        public bool DotFrame { get; set; }
        public int NumXValues { get; set; }
        public int NumZValues { get; set; }
        public bool IrregularGrid { get; set; }
        public ChartPen SideBrush { get; } = new ChartPen();

        public int Add(double x, double y, double z)
        {
            ZValues.Items.Add(z);
            return Add(x, y, "", Color.Empty);
        }

        public int AddXYZ(double x, double y, double z) => Add(x, y, z);

        /// <summary>Adds points from three lists of equal length.</summary>
        public void Add(IList xs, IList ys, IList zs)
        {
            for (int i = 0; i < Math.Min(xs.Count, Math.Min(ys.Count, zs.Count)); i++)
            {
                Add(Convert.ToDouble(xs[i], CultureInfo.InvariantCulture), Convert.ToDouble(ys[i], CultureInfo.InvariantCulture), Convert.ToDouble(zs[i], CultureInfo.InvariantCulture));
            }
        }

        public override void Clear()
        {
            ZValues.Items.Clear();
            base.Clear();
        }

        internal override void Draw(Graphics3D g, Rectangle rect)
        {
            var min = YValues.Minimum;
            var max = YValues.Maximum;
            for (int i = 0; i < Count; i++)
            {
                if (IsNull(i)) { continue; }
                var ratio = max > min ? (YValues[i] - min) / (max - min) : 0;
                var fixedColor = _Ranges.FirstOrDefault(r => YValues[i] >= r.From && YValues[i] <= r.To).Color;
                var c = fixedColor.IsEmpty == false ? fixedColor : Color.FromArgb(
                    (int)(StartColor.R + (EndColor.R - StartColor.R) * ratio),
                    (int)(StartColor.G + (EndColor.G - StartColor.G) * ratio),
                    (int)(StartColor.B + (EndColor.B - StartColor.B) * ratio));
                using (var b = new SolidBrush(c)) { g.Graphics.FillRectangle(b, CalcXPos(i) - 2, CalcYPos(i) - 2, 4, 4); }
            }
        }
    }
}
