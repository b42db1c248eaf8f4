// Stand-in for the chart control's tools (Steema.TeeChart.Tools): a cursor line, colour lines and
// bands, and mark dragging, drawn over the plot.
using System;
using System.Drawing;
using System.Linq;
using Steema.TeeChart.Drawing;
using Steema.TeeChart.Styles;

namespace Steema.TeeChart.Tools
{
    /// <summary>
    /// Draws cursor lines, value lines and shaded bands over the chart's plot rectangle. Values
    /// become pixels through a series' own axes when one is set, and otherwise through the bottom
    /// and left axes. A clicked point outside the plot is ignored; one inside is turned back into
    /// values. With Snap on, those values move to the series point with the nearest X, then the
    /// chart repaints and Change fires.
    /// </summary>
    public enum CursorToolStyles { Both, Horizontal, Vertical }

    public abstract class Tool
    {
        public bool Active { get; set; } = true;
        public TChart Chart { get; set; }
        public bool DrawBehind { get; set; }
        public object Tag { get; set; }

        internal virtual void Draw(Graphics3D g) { }

        protected Axis HorizAxis => Chart.Axes.Bottom;
        protected Axis VertAxis => Chart.Axes.Left;
    }

    public class CursorChangeEventArgs : EventArgs
    {
        public double XValue { get; set; }
        public double YValue { get; set; }
        public int x { get; set; }
        public int y { get; set; }
        public Series Series { get; set; }
        public int ValueIndex { get; set; } = -1;
    }

    public delegate void CursorChangeEventHandler(object sender, CursorChangeEventArgs e);

    /// <summary>A vertical and/or horizontal line that follows clicks (or the mouse) and reports its values.</summary>
    public class CursorTool : Tool
    {
        public CursorTool() { }

        public CursorTool(Chart chart) { chart.Parent.Tools.Add(this); }

        public CursorToolStyles Style { get; set; } = CursorToolStyles.Both;
        public ChartPen Pen { get; } = new ChartPen(Color.Red);
        public double XValue { get; set; }
        public double YValue { get; set; }
        public bool FollowMouse { get; set; }
        public bool Snap { get; set; }
        public Series Series { get; set; }

        public event CursorChangeEventHandler Change = delegate { };

        internal void MoveTo(Point p)
        {
            if (Chart == null || Chart.ChartRect.Contains(p) == false) { return; }
            var axisX = Series?.GetHorizAxis ?? HorizAxis;
            var axisY = Series?.GetVertAxis ?? VertAxis;
            XValue = axisX.CalcPosPoint(p.X);
            YValue = axisY.CalcPosPoint(p.Y);
            var index = -1;
            if (Snap && Series != null && Series.Count > 0)
            {
                index = Enumerable.Range(0, Series.Count).OrderBy(i => Math.Abs(Series.XValues[i] - XValue)).First();
                XValue = Series.XValues[index];
                YValue = Series.YValues[index];
            }
            Chart.Invalidate();
            Change(this, new CursorChangeEventArgs { XValue = XValue, YValue = YValue, x = p.X, y = p.Y, Series = Series, ValueIndex = index });
        }

        internal override void Draw(Graphics3D g)
        {
            var r = Chart.ChartRect;
            using (var p = Pen.Create())
            {
                if (Style != CursorToolStyles.Horizontal)
                {
                    var x = (Series?.GetHorizAxis ?? HorizAxis).CalcPosValue(XValue);
                    g.Graphics.DrawLine(p, x, r.Top, x, r.Bottom);
                }
                if (Style != CursorToolStyles.Vertical)
                {
                    var y = (Series?.GetVertAxis ?? VertAxis).CalcPosValue(YValue);
                    g.Graphics.DrawLine(p, r.Left, y, r.Right, y);
                }
            }
        }
    }

    /// <summary>A line at a value of an axis.</summary>
    public class ColorLine : Tool
    {
        public ColorLine() { }

        public ColorLine(Chart chart) { chart.Parent.Tools.Add(this); }

        public Axis Axis { get; set; }
        public double Value { get; set; }
        public ChartPen Pen { get; } = new ChartPen(Color.Red);
        public bool AllowDrag { get; set; } = true;
        public bool Draw3D { get; set; }
        public bool NoLimitDrag { get; set; }

        internal override void Draw(Graphics3D g)
        {
            if (Pen.Visible == false) { return; }
            var axis = Axis ?? HorizAxis;
            var r = Chart.ChartRect;
            var pos = axis.CalcPosValue(Value);
            using (var p = Pen.Create())
            {
                if (axis.Horizontal) { g.Graphics.DrawLine(p, pos, r.Top, pos, r.Bottom); }
                else { g.Graphics.DrawLine(p, r.Left, pos, r.Right, pos); }
            }
        }
    }

    /// <summary>A band between two values of an axis.</summary>
    public class ColorBand : Tool
    {
        public ColorBand() { }

        public ColorBand(Chart chart) { chart.Parent.Tools.Add(this); }

        public Axis Axis { get; set; }
        public double Start { get; set; }
        public double End { get; set; }
        public ChartPen Pen { get; } = new ChartPen();
        public ChartBrush Brush { get; } = new ChartBrush();
        public int Transparency { get; set; }
        public ColorLine StartLine { get; } = new ColorLine();
        public ColorLine EndLine { get; } = new ColorLine();

        internal override void Draw(Graphics3D g)
        {
            var axis = Axis ?? HorizAxis;
            var r = Chart.ChartRect;
            int p0 = axis.CalcPosValue(Start), p1 = axis.CalcPosValue(End);
            var band = axis.Horizontal
                ? Rectangle.FromLTRB(Math.Min(p0, p1), r.Top, Math.Max(p0, p1), r.Bottom)
                : Rectangle.FromLTRB(r.Left, Math.Min(p0, p1), r.Right, Math.Max(p0, p1));
            band.Intersect(r);
            var alpha = Brush.Color.A * (100 - Transparency) / 100;
            using (var b = new SolidBrush(Color.FromArgb(alpha, Brush.Color))) { g.Graphics.FillRectangle(b, band); }
            if (Pen.Visible) { using (var p = Pen.Create()) { g.Graphics.DrawRectangle(p, band); } }
        }
    }

    /// <summary>Lets the user move the marks of a series (kept here as a setting only).</summary>
    public class DragMarks : Tool
    {
        public DragMarks() { }

        public DragMarks(Chart chart) { chart.Parent.Tools.Add(this); }

        public Series Series { get; set; }
    }
}
