// Stand-in for the commercial chart control (Steema.TeeChart): a WinForms control that keeps its
// series, axes, legend, titles and tools as the code sets them and draws them plainly - axes with
// labels, lines, points, bars and areas on a white panel - with its events. Written from the
// callers in this tree; members nobody uses are absent.
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Globalization;
using System.Linq;
using System.Windows.Forms;
using Steema.TeeChart.Drawing;
using Steema.TeeChart.Styles;
using Steema.TeeChart.Tools;

namespace Steema.TeeChart
{
    /// <summary>
    /// Lays out and paints a flat chart in one pass per paint: Draw takes the panel margins, stacks
    /// the titles at top and bottom, reserves a legend column on the right and room for axis
    /// labels, then hands the remaining plot rectangle to the axes as pixel ends before each axis
    /// recalculates its range from the active series assigned to it. Axis pixel and value mappings
    /// therefore hold the figures of the last paint, and LastGraphics is set only while OnPaint
    /// runs, so Chart.Graphics outside a paint builds a new Graphics3D on CreateGraphics. Drawing
    /// goes wall, grid, behind tools, BeforeDrawSeries, series clipped to the plot, axes, frame,
    /// front tools, marks, legend, drag rectangle, then AfterDraw. A drag with the zoom button that
    /// starts inside the plot zooms the bottom and left axes to the dragged box and pushes their
    /// earlier ranges on a stack; a drag up or left of its start undoes one step. Clicks and double
    /// clicks test the active series from the last drawn back to the first.
    /// </summary>
    public enum PositionUnits { Percent, Pixels }
    public enum PanelMarginUnits { Percent, Pixels }
    public enum ScrollModes { None, Horizontal, Vertical, Both }
    public enum LegendStyles { Auto, Series, Values, LastValues, Palette }
    public enum LegendAlignments { Left, Right, Top, Bottom }
    public enum AxisLabelStyle { Auto, None, Value, Mark, Text, PointValue }
    public enum ZoomDirections { Horizontal, Vertical, Both }

    public delegate void PaintChartEventHandler(object sender, Graphics3D g);
    public delegate void SeriesEventHandler(object sender, Series s, int valueIndex, MouseEventArgs e);

    public class GetAxisLabelEventArgs : EventArgs
    {
        public GetAxisLabelEventArgs(Series series, int valueIndex, string labelText)
        {
            Series = series;
            ValueIndex = valueIndex;
            LabelText = labelText;
        }

        public Series Series { get; }
        public int ValueIndex { get; }
        public string LabelText { get; set; }
    }

    public delegate void GetAxisLabelEventHandler(object sender, GetAxisLabelEventArgs e);

    /// <summary>A chart title (Header, SubHeader, Footer, SubFooter, axis and legend titles).</summary>
    public class Title
    {
        internal Title(bool visible) { Visible = visible; }

        public bool Visible { get; set; }
        public string[] Lines { get; set; } = new string[0];
        public string Text
        {
            get => string.Join(Environment.NewLine, Lines ?? new string[0]);
            set => Lines = (value ?? "").Replace("\r\n", "\n").Split('\n');
        }
        public ChartFont Font { get; } = new ChartFont();
        public Bevel Bevel { get; } = new Bevel();
        public ChartBrush Brush { get; } = new ChartBrush { Visible = false };
        public ChartPen Pen { get; } = new ChartPen { Visible = false };
        public bool Transparent { get; set; } = true;
        public StringAlignment Alignment { get; set; } = StringAlignment.Center;
        public int Angle { get; set; }
        public bool AdjustFrame { get; set; } = true;
        public Shadow Shadow { get; } = new Shadow();
    }

    public class AxisLabels
    {
        public ChartFont Font { get; } = new ChartFont();
        public Bevel Bevel { get; } = new Bevel();
        public string ValueFormat { get; set; } = "#,##0.###";
        public string DateTimeFormat { get; set; } = "";
        public int Separation { get; set; } = 10;
        public int Angle { get; set; }
        public bool Visible { get; set; } = true;
        public bool MultiLine { get; set; }
        public bool Alternate { get; set; }
        public bool OnAxis { get; set; } = true;
        public AxisLabelStyle Style { get; set; }
        public AxisLabelItems Items { get; } = new AxisLabelItems();
        public ChartBrush Brush { get; } = new ChartBrush { Visible = false };
        public bool Exponent { get; set; }
        public int CustomSize { get; set; }
    }

    /// <summary>Labels at chosen values (replacing the automatic ones when there are any).</summary>
    public class AxisLabelItems : List<AxisLabelItem>
    {
        public AxisLabelItem Add(double value, string text)
        {
            var item = new AxisLabelItem { Value = value, Text = text ?? "" };
            Add(item);
            return item;
        }
    }

    public class AxisLabelItem
    {
        public double Value { get; set; }
        public string Text { get; set; } = "";
        public ChartFont Font { get; } = new ChartFont();
    }

    public class TicksPen : ChartPen
    {
        public int Length { get; set; } = 4;
    }

    /// <summary>An axis: its range (automatic from the series or set), labels, title, ticks and grid.</summary>
    public class Axis
    {
        readonly TChart _Chart;

        internal Axis(TChart chart, bool horizontal, bool otherSide)
        {
            _Chart = chart;
            Horizontal = horizontal;
            OtherSide = otherSide;
            Visible = !otherSide;
        }

        public TChart Chart => _Chart;
        public bool Horizontal { get; }
        public bool OtherSide { get; }
        public bool IsDepthAxis { get; internal set; }
        public bool Visible { get; set; }
        bool _Automatic = true;

        /// <summary>Both ends from the series (setting it sets AutomaticMinimum and AutomaticMaximum too).</summary>
        public bool Automatic
        {
            get => _Automatic;
            set => _Automatic = AutomaticMinimum = AutomaticMaximum = value;
        }

        public bool AutomaticMinimum { get; set; } = true;
        public bool AutomaticMaximum { get; set; } = true;
        public double Minimum { get; set; }
        public double Maximum { get; set; } = 1;
        public double Increment { get; set; }
        public int MinimumOffset { get; set; }
        public int MaximumOffset { get; set; }
        /// <summary>
        /// Only kept: CalcPosValue, CalcPosPoint and TickValues map values linearly whatever it
        /// holds, unlike TeeChart, which spaces a logarithmic axis by powers of its base.
        /// </summary>
        public bool Logarithmic { get; set; }
        public bool Inverted { get; set; }
        public AxisLabels Labels { get; } = new AxisLabels();
        public Title Title { get; } = new Title(true);
        public TicksPen Ticks { get; } = new TicksPen();
        public TicksPen TicksInner { get; } = new TicksPen { Visible = false };
        public TicksPen MinorTicks { get; } = new TicksPen { Length = 2 };
        public ChartPen Grid { get; } = new ChartPen(Color.LightGray);
        public ChartPen MinorGrid { get; } = new ChartPen(Color.LightGray) { Visible = false };
        public ChartPen AxisPen { get; } = new ChartPen();
        public PositionUnits PositionUnits { get; set; }
        public double RelativePosition { get; set; }
        public double StartPosition { get; set; }
        public double EndPosition { get; set; } = 100;
        public bool LabelsAsSeriesTitles { get; set; }
        public int MinorTickCount { get; set; } = 3;

        /// <summary>Pixel where the axis starts (left or top end).</summary>
        public int IStartPos { get; internal set; }
        /// <summary>Pixel where the axis ends (right or bottom end).</summary>
        public int IEndPos { get; internal set; }
        public int IAxisSize => IEndPos - IStartPos;
        /// <summary>The range in use (set, or from the series).</summary>
        public double MinValue { get; internal set; }
        public double MaxValue { get; internal set; } = 1;

        public void SetMinMax(double min, double max)
        {
            Minimum = min;
            Maximum = max;
            Automatic = false;
            AutomaticMinimum = false;
            AutomaticMaximum = false;
            _Chart?.Invalidate();
        }

        public void AdjustMaxMin() => _Chart?.Invalidate();

        IEnumerable<Series> MySeries => _Chart.Series.Where(s => s.Active && s.Count > 0 && (Horizontal ? s.GetHorizAxis : s.GetVertAxis) == this);

        internal void CalcRange()
        {
            double min = Minimum, max = Maximum;
            var series = MySeries.ToList();
            bool autoMin = AutomaticMinimum;
            bool autoMax = AutomaticMaximum;
            if ((autoMin || autoMax) && series.Count > 0)
            {
                var values = series.SelectMany(s => Horizontal ? s.XRangeValues() : s.YRangeValues()).Where(v => !double.IsNaN(v)).ToList();
                if (values.Count > 0)
                {
                    if (autoMin) { min = values.Min(); }
                    if (autoMax) { max = values.Max(); }
                }
            }
            if (max <= min) { max = min + 1; }
            MinValue = min;
            MaxValue = max;
        }

        /// <summary>The pixel of a value on this axis.</summary>
        public int CalcPosValue(double value)
        {
            var range = MaxValue - MinValue;
            var ratio = range == 0 ? 0 : (value - MinValue) / range;
            if (Inverted) { ratio = 1 - ratio; }
            double pos = Horizontal ? IStartPos + ratio * (IEndPos - IStartPos) : IEndPos - ratio * (IEndPos - IStartPos);
            return (int)Math.Round(Math.Max(Math.Min(pos, 1e6), -1e6));
        }

        public int CalcXPosValue(double value) => CalcPosValue(value);

        public int CalcYPosValue(double value) => CalcPosValue(value);

        /// <summary>The value at a pixel on this axis.</summary>
        public double CalcPosPoint(int pos)
        {
            var size = IEndPos - IStartPos;
            if (size == 0) { return MinValue; }
            double ratio = Horizontal ? (pos - IStartPos) / (double)size : (IEndPos - pos) / (double)size;
            if (Inverted) { ratio = 1 - ratio; }
            return MinValue + ratio * (MaxValue - MinValue);
        }

        internal List<double> TickValues()
        {
            var range = MaxValue - MinValue;
            var inc = Increment > 0 ? Increment : NiceIncrement(range / Math.Max(2, (IEndPos - IStartPos) / (Horizontal ? 80 : 40)));
            var ret = new List<double>();
            if (inc <= 0 || double.IsNaN(inc) || double.IsInfinity(inc)) { return ret; }
            var first = Math.Ceiling(MinValue / inc) * inc;
            for (var v = first; v <= MaxValue + inc * 1e-9 && ret.Count < 200; v += inc) { ret.Add(v); }
            return ret;
        }

        static double NiceIncrement(double raw)
        {
            if (raw <= 0 || double.IsNaN(raw)) { return 1; }
            var exp = Math.Pow(10, Math.Floor(Math.Log10(raw)));
            var f = raw / exp;
            var nice = f <= 1 ? 1 : f <= 2 ? 2 : f <= 5 ? 5 : 10;
            return nice * exp;
        }

        internal string LabelText(double value)
        {
            // Dates when the format is set or the axis' series hold dates (then in the culture's short date and time).
            var format = Labels.DateTimeFormat.Length > 0 ? Labels.DateTimeFormat
                : MySeries.Any(x => (Horizontal ? x.XValues : x.YValues).DateTime) ? "g" : "";
            var text = format.Length > 0 && value > -657435 && value < 2958466
                ? DateTime.FromOADate(value).ToString(format, CultureInfo.CurrentCulture)
                : value.ToString(Labels.ValueFormat, CultureInfo.CurrentCulture);
            return _Chart.RaiseGetAxisLabel(this, null, -1, text);
        }
    }

    public class Axes : IEnumerable<Axis>
    {
        internal Axes(TChart chart)
        {
            Left = new Axis(chart, false, false);
            Right = new Axis(chart, false, true);
            Top = new Axis(chart, true, true);
            Bottom = new Axis(chart, true, false);
            Depth = new Axis(chart, true, false) { IsDepthAxis = true, Visible = false };
            DepthTop = new Axis(chart, true, true) { IsDepthAxis = true, Visible = false };
        }

        public Axis Left { get; }
        public Axis Right { get; }
        public Axis Top { get; }
        public Axis Bottom { get; }
        public Axis Depth { get; }
        public Axis DepthTop { get; }
        public bool Visible { get; set; } = true;
        public bool DrawBehind { get; set; } = true;

        /// <summary>Sets every axis's label spacing so that about count divisions show.</summary>
        public void AdjustDiv(int count)
        {
            foreach (var a in this) { a.Increment = count > 0 && a.MaxValue > a.MinValue ? (a.MaxValue - a.MinValue) / count : 0; }
        }

        public IEnumerator<Axis> GetEnumerator() => new[] { Left, Right, Top, Bottom }.AsEnumerable().GetEnumerator();

        System.Collections.IEnumerator System.Collections.IEnumerable.GetEnumerator() => GetEnumerator();
    }

    public class Wall
    {
        public bool Visible { get; set; } = true;
        public ChartBrush Brush { get; } = new ChartBrush();
        public ChartPen Pen { get; } = new ChartPen(Color.Gray);
        public Bevel Bevel { get; } = new Bevel();
        public int Size { get; set; }
        public bool Transparent { get; set; }
        public Color Color { get => Brush.Color; set => Brush.Color = value; }
    }

    public class Walls
    {
        public Wall Back { get; } = new Wall();
        public Wall Left { get; } = new Wall();
        public Wall Right { get; } = new Wall();
        public Wall Bottom { get; } = new Wall();
        public bool Visible { get; set; } = true;
        public bool View3D { get; set; }
    }

    public class TeePanel
    {
        readonly TChart _Chart;

        internal TeePanel(TChart chart) { _Chart = chart; }

        public ChartBrush Brush { get; } = new ChartBrush();
        public ChartPen Pen { get; } = new ChartPen { Visible = false };
        public Bevel Bevel { get; } = new Bevel();
        public bool Transparent { get; set; }
        public Shadow Shadow { get; } = new Shadow();
        public PanelMarginUnits MarginUnits { get; set; } = PanelMarginUnits.Percent;
        public double MarginLeft { get; set; } = 3;
        public double MarginTop { get; set; } = 4;
        public double MarginRight { get; set; } = 3;
        public double MarginBottom { get; set; } = 4;
        public Color Color { get => Brush.Color; set => Brush.Color = value; }
        public Gradient Gradient => Brush.Gradient;
        public Image Image { get; set; }

        public void SetMargin(double left, double top, double right, double bottom)
        {
            MarginLeft = left;
            MarginTop = top;
            MarginRight = right;
            MarginBottom = bottom;
            _Chart?.Invalidate();
        }

        internal int Px(double value, int size) => (int)Math.Round(MarginUnits == PanelMarginUnits.Pixels ? value : size * value / 100);
    }

    public class SymbolDrawEventArgs : EventArgs
    {
        public SymbolDrawEventArgs(Series series, int index, Rectangle rect)
        {
            Series = series;
            Index = index;
            Rect = rect;
        }

        public Series Series { get; }
        public int Index { get; }
        public Rectangle Rect { get; }
    }

    public delegate void SymbolDrawEventHandler(object sender, SymbolDrawEventArgs e);

    public class LegendSymbol
    {
        public event SymbolDrawEventHandler OnSymbolDraw = delegate { };
        public int Width { get; set; } = 20;
        public bool Visible { get; set; } = true;
        public bool Squared { get; set; }
        public ChartPen Pen { get; } = new ChartPen();
    }

    public class Legend
    {
        public bool Visible { get; set; } = true;
        public LegendStyles LegendStyle { get; set; }
        /// <summary>
        /// Only kept: DrawLegend always puts the legend to the right of the plot, or at Left and
        /// Top when CustomPosition is set, unlike TeeChart, which places it on the left, top or
        /// bottom as this says.
        /// </summary>
        public LegendAlignments Alignment { get; set; } = LegendAlignments.Right;
        public Title Title { get; } = new Title(false);
        public ChartFont Font { get; } = new ChartFont();
        public Bevel Bevel { get; } = new Bevel();
        public ChartPen Pen { get; } = new ChartPen();
        public ChartBrush Brush { get; } = new ChartBrush();
        public Color Color { get => Brush.Color; set => Brush.Color = value; }
        public Shadow Shadow { get; } = new Shadow();
        public LegendSymbol Symbol { get; } = new LegendSymbol();
        public bool CustomPosition { get; set; }
        public int Left { get; set; }
        public int Top { get; set; }
        public int TopLeftPos { get; set; }
        public int TextSymbolGap { get; set; } = 4;
        public int VertSpacing { get; set; }
        public int VertMargin { get; set; }
        public int Transparency { get; set; }
        public bool Transparent { get; set; }
        public StringAlignment TextAlign { get; set; }
        public bool Inverted { get; set; }
        public bool FontSeriesColor { get; set; }
        /// <summary>
        /// Only kept: the legend draws a colour bar and text for each item and no check box, unlike
        /// TeeChart, where CheckBoxes adds one per series that turns its Active on and off.
        /// </summary>
        public bool CheckBoxes { get; set; }
        public bool ColumnWidthAuto { get; set; } = true;
        public int MaxNumRows { get; set; }
    }

    public class Zoom
    {
        readonly TChart _Chart;

        internal Zoom(TChart chart) { _Chart = chart; }

        public bool Allow { get; set; } = true;
        public ZoomDirections Direction { get; set; } = ZoomDirections.Both;
        public ChartPen Pen { get; } = new ChartPen(Color.Black);
        public ChartBrush Brush { get; } = new ChartBrush { Visible = false };
        public int MinPixels { get; set; } = 16;
        public bool History { get; set; }
        public bool Animated { get; set; }
        public int AnimatedSteps { get; set; } = 8;
        public bool UseNativePen { get; set; }
        public MouseButtons MouseButton { get; set; } = MouseButtons.Left;
        public bool Zoomed { get; internal set; }

        /// <summary>Zooms to the rectangle (pixels).</summary>
        public void ZoomRect(Rectangle r) => _Chart.ZoomTo(r);

        /// <summary>Returns the axes to their ranges before zooming.</summary>
        public void Undo() => _Chart.UndoZoom();
    }

    public class Scroll
    {
        /// <summary>
        /// Only kept: no mouse handler here pans the axes and the Scroll event is never raised,
        /// unlike TeeChart, which scrolls the axes while the chart is dragged with
        /// Panning.MouseButton.
        /// </summary>
        public ScrollModes Allow { get; set; } = ScrollModes.Both;
        public MouseButtons MouseButton { get; set; } = MouseButtons.Right;
    }

    public class Aspect
    {
        /// <summary>
        /// Draw reads none of Aspect's settings, so the chart is always drawn flat, unlike
        /// TeeChart, which draws in 3D when View3D is true and uses Rotation, Elevation,
        /// Perspective and Zoom for it.
        /// </summary>
        public bool View3D { get; set; }
        public bool Orthogonal { get; set; } = true;
        public int Rotation { get; set; } = 345;
        public double RotationFloat { get; set; } = 345;
        public int Elevation { get; set; } = 345;
        public double ElevationFloat { get; set; } = 345;
        public int Perspective { get; set; } = 15;
        public int Zoom { get; set; } = 100;
        public bool ClipPoints { get; set; } = true;
        public int Chart3DPercent { get; set; } = 15;
        public System.Drawing.Drawing2D.SmoothingMode SmoothingMode { get; set; }
        public System.Drawing.Text.TextRenderingHint TextSmoothing { get; set; }
        public TChart Chart { get; internal set; }
        public int View { get; set; }
    }

    public class Page
    {
        /// <summary>
        /// Only kept: every point is drawn, unlike TeeChart, which shows only this many points per
        /// page when it is above zero and steps through the pages with Current.
        /// </summary>
        public int MaxPointsPerPage { get; set; }
        public int Current { get; set; } = 1;
    }

    /// <summary>The chart's series.</summary>
    public class SeriesCollection : TeeCollection<Series>
    {
        readonly TChart _Chart;

        internal SeriesCollection(TChart chart) { _Chart = chart; }

        public new Series Add(Series s)
        {
            if (Contains(s)) { return s; }
            s.Chart?.Series.Remove(s);
            base.Add(s);
            s.SetChart(_Chart);
            _Chart.Invalidate();
            return s;
        }

        public new void Remove(Series s)
        {
            if (base.Remove(s)) { s.SetChart(null); }
            _Chart.Invalidate();
        }

        public new void Clear()
        {
            foreach (var s in this.ToList()) { s.SetChart(null); }
            base.Clear();
            _Chart.Invalidate();
        }

        /// <summary>Removes all series; with <paramref name="dispose"/> they are dropped for good (nothing to free here).</summary>
        public void Clear(bool dispose) => Clear();

        public new void RemoveAt(int index) => Remove(this[index]);

        public Series WithTitle(string title) => this.FirstOrDefault(x => x.Title == title);
    }

    /// <summary>The chart's tools.</summary>
    public class ToolsCollection : TeeCollection<Tool>
    {
        readonly TChart _Chart;

        internal ToolsCollection(TChart chart) { _Chart = chart; }

        public new Tool Add(Tool tool)
        {
            if (Contains(tool) == false) { base.Add(tool); }
            tool.Chart = _Chart;
            _Chart.Invalidate();
            return tool;
        }

        public new void RemoveAt(int index)
        {
            base.RemoveAt(index);
            _Chart.Invalidate();
        }
    }

    /// <summary>A simple list with Add, Remove, indexing and Count.</summary>
    public class TeeCollection<T> : System.Collections.ObjectModel.Collection<T>
    {
        public int IndexOf(object item) => item is T t ? base.IndexOf(t) : -1;
    }

    /// <summary>The chart object (also reachable as TChart.Chart).</summary>
    public class Chart
    {
        readonly TChart _Owner;

        internal Chart(TChart owner) { _Owner = owner; }

        public TChart Parent => _Owner;
        public Graphics3D Graphics => _Owner.LastGraphics ?? new Graphics3D(_Owner.CreateGraphics(), _Owner);
        public Graphics3D Graphics3D => Graphics;
        public Axes Axes => _Owner.Axes;
        public SeriesCollection Series => _Owner.Series;
        public Rectangle ChartRect => _Owner.ChartRect;
        public void Invalidate() => _Owner.Invalidate();
    }

    [DefaultEvent("ClickSeries")]
    public class TChart : UserControl
    {
        readonly Stack<(double, double, double, double, bool)> _ZoomHistory = new Stack<(double, double, double, double, bool)>();
        Point? _DragStart;
        Point _DragNow;

        public TChart()
        {
            SetStyle(ControlStyles.AllPaintingInWmPaint | ControlStyles.OptimizedDoubleBuffer | ControlStyles.ResizeRedraw | ControlStyles.UserPaint, true);
            BackColor = Color.White;
            Axes = new Axes(this);
            Panel = new TeePanel(this);
            Zoom = new Zoom(this);
            Series = new SeriesCollection(this);
            Tools = new ToolsCollection(this);
            Chart = new Chart(this);
            Aspect.Chart = this;
        }

        public Axes Axes { get; }
        public Walls Walls { get; } = new Walls();
        public TeePanel Panel { get; }
        public Legend Legend { get; } = new Legend();
        public Title Header { get; } = new Title(true);
        public Title SubHeader { get; } = new Title(false);
        public Title Footer { get; } = new Title(false);
        public Title SubFooter { get; } = new Title(false);
        public Zoom Zoom { get; }
        public Scroll Panning { get; } = new Scroll();
        public Aspect Aspect { get; } = new Aspect();
        public Page Page { get; } = new Page();
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public SeriesCollection Series { get; }
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public ToolsCollection Tools { get; }
        public BufferStyle BufferStyle { get; set; } = BufferStyle.DoubleBuffer;
        public Chart Chart { get; }
        public Graphics3D Graphics3D => Chart.Graphics;
        public bool AutoRepaint { get; set; } = true;

        /// <summary>The plot area of the last drawing.</summary>
        public Rectangle ChartRect { get; private set; }

        internal Graphics3D LastGraphics { get; private set; }

        public event PaintChartEventHandler AfterDraw = delegate { };
        public event PaintChartEventHandler BeforeDrawSeries = delegate { };
        public event SeriesEventHandler ClickSeries = delegate { };
        public event MouseEventHandler ClickBackground = delegate { };
        public event GetAxisLabelEventHandler GetAxisLabel = delegate { };
        public event EventHandler Zoomed = delegate { };
        public event EventHandler UndoneZoom = delegate { };
        public event EventHandler Scroll = delegate { };

        internal string RaiseGetAxisLabel(Axis axis, Series s, int index, string text)
        {
            var e = new GetAxisLabelEventArgs(s, index, text);
            GetAxisLabel(axis, e);
            return e.LabelText;
        }

        /// <summary>Draws the chart into a new bitmap of the control's size.</summary>
        public Bitmap Bitmap()
        {
            var bmp = new Bitmap(Math.Max(Width, 1), Math.Max(Height, 1));
            DrawToBitmap(bmp, new Rectangle(0, 0, bmp.Width, bmp.Height));
            return bmp;
        }

        #region Zoom

        internal void ZoomTo(Rectangle r)
        {
            var x = Axes.Bottom;
            var y = Axes.Left;
            _ZoomHistory.Push((x.MinValue, x.MaxValue, y.MinValue, y.MaxValue, x.Automatic));
            double x0 = x.CalcPosPoint(r.Left), x1 = x.CalcPosPoint(r.Right);
            double y0 = y.CalcPosPoint(r.Bottom), y1 = y.CalcPosPoint(r.Top);
            if (Zoom.Direction != ZoomDirections.Vertical) { x.SetMinMax(Math.Min(x0, x1), Math.Max(x0, x1)); }
            if (Zoom.Direction != ZoomDirections.Horizontal) { y.SetMinMax(Math.Min(y0, y1), Math.Max(y0, y1)); }
            Zoom.Zoomed = true;
            Invalidate();
            Zoomed(this, EventArgs.Empty);
        }

        internal void UndoZoom()
        {
            if (_ZoomHistory.Count == 0)
            {
                foreach (var a in Axes) { a.Automatic = true; }
            }
            else
            {
                var (x0, x1, y0, y1, auto) = _ZoomHistory.Pop();
                if (_ZoomHistory.Count == 0 && auto)
                {
                    foreach (var a in Axes) { a.Automatic = true; }
                }
                else
                {
                    Axes.Bottom.SetMinMax(x0, x1);
                    Axes.Left.SetMinMax(y0, y1);
                }
            }
            Zoom.Zoomed = _ZoomHistory.Count > 0;
            Invalidate();
            UndoneZoom(this, EventArgs.Empty);
        }

        protected override void OnMouseDown(MouseEventArgs e)
        {
            base.OnMouseDown(e);
            if (e.Button == Zoom.MouseButton && Zoom.Allow && ChartRect.Contains(e.Location))
            {
                _DragStart = e.Location;
                _DragNow = e.Location;
            }
        }

        protected override void OnMouseDoubleClick(MouseEventArgs e)
        {
            base.OnMouseDoubleClick(e);
            foreach (var s in Series.Where(x => x.Active).Reverse())
            {
                if (s.Clicked(e.X, e.Y) >= 0)
                {
                    s.RaiseDblClick(e);
                    return;
                }
            }
        }

        protected override void OnMouseMove(MouseEventArgs e)
        {
            base.OnMouseMove(e);
            foreach (var s in Series.Where(x => x.Active).ToList())
            {
                var over = s.Clicked(e.X, e.Y) >= 0;
                if (over == s.MouseIsOver) { continue; }
                s.MouseIsOver = over;
                if (over) { s.RaiseMouseEnter(); }
                else { s.RaiseMouseLeave(); }
            }
            foreach (var t in Tools.OfType<CursorTool>().Where(x => x.Active && x.FollowMouse)) { t.MoveTo(e.Location); }
            if (_DragStart.HasValue)
            {
                _DragNow = e.Location;
                Invalidate();
            }
        }

        protected override void OnMouseUp(MouseEventArgs e)
        {
            base.OnMouseUp(e);
            if (_DragStart.HasValue.Not())
            {
                return;
            }
            var start = _DragStart.Value;
            _DragStart = null;
            var r = Rectangle.FromLTRB(Math.Min(start.X, e.X), Math.Min(start.Y, e.Y), Math.Max(start.X, e.X), Math.Max(start.Y, e.Y));
            if (e.X < start.X || e.Y < start.Y)
            {
                if (Math.Abs(e.X - start.X) >= Zoom.MinPixels) { UndoZoom(); }
            }
            else if (r.Width >= Zoom.MinPixels && r.Height >= Zoom.MinPixels)
            {
                ZoomTo(r);
            }
            Invalidate();
        }

        protected override void OnMouseClick(MouseEventArgs e)
        {
            base.OnMouseClick(e);
            foreach (var t in Tools.OfType<CursorTool>().Where(x => x.Active)) { t.MoveTo(e.Location); }
            foreach (var s in Series.Where(x => x.Active).Reverse())
            {
                var index = s.Clicked(e.X, e.Y);
                if (index >= 0)
                {
                    ClickSeries(this, s, index, e);
                    return;
                }
            }
            ClickBackground(this, e);
        }

        #endregion

        #region Draw

        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            var g3 = new Graphics3D(e.Graphics, this);
            LastGraphics = g3;
            try
            {
                Draw(g3);
            }
            finally
            {
                LastGraphics = null;
            }
        }

        void Draw(Graphics3D g3)
        {
            var g = g3.Graphics;
            var client = ClientRectangle;
            if (Panel.Transparent.Not())
            {
                using (var b = new SolidBrush(Panel.Brush.Color.IsEmpty ? BackColor : Panel.Brush.Color)) { g.FillRectangle(b, client); }
            }

            int left = Panel.Px(Panel.MarginLeft, client.Width), right = client.Width - Panel.Px(Panel.MarginRight, client.Width);
            int top = Panel.Px(Panel.MarginTop, client.Height), bottom = client.Height - Panel.Px(Panel.MarginBottom, client.Height);

            top += DrawTitle(g, Header, client.Width, top, true);
            top += DrawTitle(g, SubHeader, client.Width, top, true);
            bottom -= DrawTitle(g, Footer, client.Width, bottom, false);
            bottom -= DrawTitle(g, SubFooter, client.Width, bottom, false);

            var legendItems = Legend.Visible ? LegendItems() : new List<(string, Color)>();
            int legendWidth = 0;
            if (legendItems.Count > 0 && Legend.CustomPosition.Not())
            {
                using (var f = Legend.Font.Create())
                {
                    legendWidth = legendItems.Max(x => (int)g.MeasureString(x.Item1, f).Width) + Legend.Symbol.Width + Legend.TextSymbolGap + 16;
                }
                right -= legendWidth;
            }

            // Room for labels and titles of the visible axes.
            var leftAxis = Axes.Left;
            // A chart of pies only has no axes.
            var axesVisible = Axes.Visible && (Series.Any(x => x.Active).Not() || Series.Any(x => x.Active && (x is Pie).Not()));
            int labelH;
            using (var f = Axes.Bottom.Labels.Font.Create()) { labelH = (int)g.MeasureString("0", f).Height; }
            if (leftAxis.Visible && axesVisible) { left += 45 + (leftAxis.Title.Text.Length > 0 ? labelH + 2 : 0); }
            if (Axes.Right.Visible && axesVisible) { right -= 45; }
            if (Axes.Bottom.Visible && axesVisible) { bottom -= labelH + 6 + (Axes.Bottom.Title.Text.Length > 0 ? labelH + 2 : 0); }
            if (Axes.Top.Visible && axesVisible) { top += labelH + 6; }

            var rect = Rectangle.FromLTRB(left, top, Math.Max(right, left + 1), Math.Max(bottom, top + 1));
            ChartRect = rect;
            foreach (var a in new[] { Axes.Bottom, Axes.Top })
            {
                a.IStartPos = rect.Left + a.MinimumOffset;
                a.IEndPos = rect.Right - a.MaximumOffset;
            }
            foreach (var a in new[] { Axes.Left, Axes.Right })
            {
                a.IStartPos = rect.Top + a.MaximumOffset;
                a.IEndPos = rect.Bottom - a.MinimumOffset;
            }
            foreach (var a in Axes) { a.CalcRange(); }

            if (Walls.Visible && Walls.Back.Visible && Walls.Back.Transparent.Not())
            {
                using (var b = new SolidBrush(Walls.Back.Brush.Color)) { g.FillRectangle(b, rect); }
            }
            if (axesVisible)
            {
                foreach (var a in Axes.Where(x => x.Visible)) { DrawGrid(g, a, rect); }
            }
            foreach (var t in Tools.Where(x => x.Active && x.DrawBehind)) { t.Draw(g3); }
            BeforeDrawSeries(this, g3);

            var clip = g.Clip;
            g.SetClip(rect);
            foreach (var s in Series.Where(x => x.Active)) { s.Draw(g3, rect); }
            g.Clip = clip;

            if (axesVisible)
            {
                foreach (var a in Axes.Where(x => x.Visible)) { DrawAxis(g, a, rect); }
            }
            if (Walls.Visible)
            {
                using (var p = Walls.Back.Pen.Create()) { g.DrawRectangle(p, rect); }
            }
            foreach (var t in Tools.Where(x => x.Active && x.DrawBehind.Not())) { t.Draw(g3); }
            foreach (var s in Series.Where(x => x.Active && x.Marks.Visible)) { s.DrawMarks(g3); }

            if (legendItems.Count > 0) { DrawLegend(g, legendItems, Legend.CustomPosition ? new Point(Legend.Left, Legend.Top) : new Point(right + 8, rect.Top)); }

            if (_DragStart.HasValue)
            {
                var s = _DragStart.Value;
                var r = Rectangle.FromLTRB(Math.Min(s.X, _DragNow.X), Math.Min(s.Y, _DragNow.Y), Math.Max(s.X, _DragNow.X), Math.Max(s.Y, _DragNow.Y));
                using (var p = new Pen(Zoom.Pen.Color) { DashStyle = System.Drawing.Drawing2D.DashStyle.Dash }) { g.DrawRectangle(p, r); }
            }

            AfterDraw(this, g3);
        }

        int DrawTitle(Graphics g, Title title, int width, int y, bool fromTop)
        {
            if (title.Visible.Not() || title.Text.Trim().Length == 0) { return 0; }
            using (var f = title.Font.Create())
            using (var b = new SolidBrush(title.Font.Color))
            {
                var size = g.MeasureString(title.Text, f);
                var top = fromTop ? y : y - (int)size.Height;
                g.DrawString(title.Text, f, b, new RectangleF(0, top, width, size.Height), new StringFormat { Alignment = title.Alignment });
                return (int)size.Height + 2;
            }
        }

        List<(string, Color)> LegendItems()
        {
            if (Legend.LegendStyle == LegendStyles.Values || (Legend.LegendStyle == LegendStyles.Auto && Series.Count(x => x.Active) == 1 && Series.First(x => x.Active) is Pie))
            {
                var s = Series.FirstOrDefault(x => x.Active);
                if (s == null) { return new List<(string, Color)>(); }
                return Enumerable.Range(0, s.Count).Select(i => (s.Labels.Count > i ? s.Labels[i] : s.YValues[i].ToString(CultureInfo.CurrentCulture), s.ValueColor(i))).ToList();
            }
            return Series.Where(x => x.Active && x.ShowInLegend && (x.Title ?? "").Length > 0).Select(x => (x.Title, x.Color)).ToList();
        }

        void DrawLegend(Graphics g, List<(string Text, Color Color)> items, Point pos)
        {
            using (var f = Legend.Font.Create())
            using (var tb = new SolidBrush(Legend.Font.Color))
            {
                var lineH = (int)g.MeasureString("0", f).Height + Legend.VertSpacing;
                for (int i = 0; i < items.Count; i++)
                {
                    var y = pos.Y + i * lineH;
                    using (var b = new SolidBrush(items[i].Color)) { g.FillRectangle(b, pos.X, y + lineH / 4, Legend.Symbol.Width, lineH / 2); }
                    g.DrawString(items[i].Text, f, Legend.FontSeriesColor ? new SolidBrush(items[i].Color) : tb, pos.X + Legend.Symbol.Width + Legend.TextSymbolGap, y);
                }
            }
        }

        static void DrawGrid(Graphics g, Axis a, Rectangle rect)
        {
            if (a.Grid.Visible.Not()) { return; }
            using (var p = a.Grid.Create())
            {
                p.DashStyle = System.Drawing.Drawing2D.DashStyle.Dot;
                foreach (var v in a.TickValues())
                {
                    var pos = a.CalcPosValue(v);
                    if (a.Horizontal) { g.DrawLine(p, pos, rect.Top, pos, rect.Bottom); }
                    else { g.DrawLine(p, rect.Left, pos, rect.Right, pos); }
                }
            }
        }

        void DrawAxis(Graphics g, Axis a, Rectangle rect)
        {
            using (var p = a.AxisPen.Create())
            using (var f = a.Labels.Font.Create())
            using (var b = new SolidBrush(a.Labels.Font.Color))
            {
                int line = a.Horizontal ? (a.OtherSide ? rect.Top : rect.Bottom) : (a.OtherSide ? rect.Right : rect.Left);
                if (a.AxisPen.Visible)
                {
                    if (a.Horizontal) { g.DrawLine(p, rect.Left, line, rect.Right, line); }
                    else { g.DrawLine(p, line, rect.Top, line, rect.Bottom); }
                }
                if (a.Labels.Visible.Not()) { return; }
                var labels = a.Labels.Items.Count > 0
                    ? a.Labels.Items.Select(x => (x.Value, x.Text)).ToList()
                    : LabelValues(a);
                foreach (var (v, text) in labels)
                {
                    var pos = a.CalcPosValue(v);
                    var size = g.MeasureString(text, f);
                    if (a.Horizontal)
                    {
                        if (pos < rect.Left - 1 || pos > rect.Right + 1) { continue; }
                        var y = a.OtherSide ? line - size.Height - 4 : line + 4;
                        g.DrawString(text, f, b, pos - size.Width / 2, y);
                        g.DrawLine(p, pos, line, pos, line + (a.OtherSide ? -3 : 3));
                    }
                    else
                    {
                        if (pos < rect.Top - 1 || pos > rect.Bottom + 1) { continue; }
                        var x = a.OtherSide ? line + 4 : line - size.Width - 4;
                        g.DrawString(text, f, b, x, pos - size.Height / 2);
                        g.DrawLine(p, line, pos, line + (a.OtherSide ? 3 : -3), pos);
                    }
                }
                if (a.Title.Visible && a.Title.Text.Length > 0)
                {
                    using (var tf = a.Title.Font.Create())
                    using (var tb = new SolidBrush(a.Title.Font.Color))
                    {
                        var size = g.MeasureString(a.Title.Text, tf);
                        if (a.Horizontal)
                        {
                            var y = a.OtherSide ? rect.Top - 2 * size.Height - 6 : rect.Bottom + size.Height + 4;
                            g.DrawString(a.Title.Text, tf, tb, rect.Left + (rect.Width - size.Width) / 2, y);
                        }
                        else
                        {
                            var state = g.Save();
                            var x = a.OtherSide ? rect.Right + 45 : rect.Left - 45 - size.Height;
                            g.TranslateTransform(x, rect.Top + (rect.Height + size.Width) / 2);
                            g.RotateTransform(-90);
                            g.DrawString(a.Title.Text, tf, tb, 0, 0);
                            g.Restore(state);
                        }
                    }
                }
            }
        }

        List<(double, string)> LabelValues(Axis a)
        {
            // Text set on the axis takes the labels of any series on it; Auto only those of a series' label axis.
            var textSeries = Series.FirstOrDefault(s => s.Active && s.Labels.Any(x => x.Length > 0)
                && (a.Labels.Style == AxisLabelStyle.Text ? (a.Horizontal ? s.GetHorizAxis : s.GetVertAxis) : s is HorizBar ? s.GetVertAxis : s.GetHorizAxis) == a);
            if (textSeries != null && a.Labels.Style != AxisLabelStyle.Value)
            {
                return Enumerable.Range(0, textSeries.Count)
                    .Select(i => (a.Horizontal ? textSeries.XValues[i] : textSeries.YValues[i], RaiseGetAxisLabel(a, textSeries, i, textSeries.Labels.Count > i ? textSeries.Labels[i] : "")))
                    .ToList();
            }
            return a.TickValues().Select(v => (v, a.LabelText(v))).ToList();
        }

        #endregion
    }

    static class BoolMixIn
    {
        public static bool Not(this bool value) => !value;
    }
}
