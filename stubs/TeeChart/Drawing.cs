// Stand-in for the chart control's drawing types (Steema.TeeChart.Drawing): pens, brushes,
// fonts and bevels as plain settings, and Graphics3D as a thin wrapper of GDI+ Graphics.
using System;
using System.Drawing;

namespace Steema.TeeChart.Drawing
{
    public enum BufferStyle { None, DoubleBuffer, OptimizedBuffer, DoubleBufferAutoSize }

    public enum BevelStyles { None, Lowered, Raised }

    public class ChartPen
    {
        public ChartPen() { }
        public ChartPen(Color color) { Color = color; }
        public Color Color { get; set; } = Color.Black;
        public int Width { get; set; } = 1;
        public bool Visible { get; set; } = true;
        public System.Drawing.Drawing2D.DashStyle Style { get; set; }
        public int Transparency { get; set; }
        public System.Drawing.Drawing2D.LineCap EndCap { get; set; }
        /// <summary>
        /// Transparency is not carried over to the GDI+ pen, so lines stay opaque, unlike TeeChart,
        /// which blends them by that percentage.
        /// </summary>
        internal Pen Create() => new Pen(Color, Width) { DashStyle = Style, EndCap = EndCap, StartCap = EndCap };
    }

    public class Gradient
    {
        public bool Visible { get; set; }
        public Color StartColor { get; set; } = Color.White;
        public Color EndColor { get; set; } = Color.White;
        public Color MiddleColor { get; set; } = Color.Empty;
    }

    public class ChartBrush
    {
        public Color Color { get; set; } = Color.White;
        public bool Visible { get; set; } = true;
        public int Transparency { get; set; }
        public Gradient Gradient { get; } = new Gradient();
        public Image Image { get; set; }
        public bool Solid { get; set; } = true;
        public System.Drawing.Drawing2D.HatchStyle Style { get; set; }
    }

    public class Shadow
    {
        public bool Visible { get; set; }
        public int Width { get; set; }
        public int Height { get; set; }
        public Color Color { get; set; } = Color.DarkGray;
        public ChartBrush Brush { get; } = new ChartBrush();
    }

    public class ChartFont
    {
        public string Name { get; set; } = "Microsoft Sans Serif";
        public float SizeFloat { get; set; } = 8.25f;
        public int Size { get => (int)Math.Round(SizeFloat); set => SizeFloat = value; }
        public bool Bold { get; set; }
        public bool Italic { get; set; }
        public ChartBrush Brush { get; } = new ChartBrush { Color = Color.Black };
        public Color Color { get => Brush.Color; set => Brush.Color = value; }
        public Shadow Shadow { get; } = new Shadow();
        public System.Drawing.Font DrawingFont
        {
            get => Create();
            set
            {
                if (value == null) { return; }
                Name = value.Name;
                SizeFloat = value.Size;
                Bold = value.Bold;
                Italic = value.Italic;
            }
        }
        internal System.Drawing.Font Create()
            => new System.Drawing.Font(Name, Math.Max(SizeFloat, 1f), (Bold ? FontStyle.Bold : 0) | (Italic ? FontStyle.Italic : 0));
    }

    public class Bevel
    {
        public BevelStyles Inner { get; set; }
        public BevelStyles Outer { get; set; }
        public int Width { get; set; } = 1;
        public Color ColorOne { get; set; } = Color.White;
        public Color ColorTwo { get; set; } = Color.Gray;
        public string StringColorOne { get; set; } = "FFFFFFFF";
        public string StringColorTwo { get; set; } = "FF808080";
    }

    /// <summary>The canvas handed to AfterDraw: GDI+ drawing with the chart's pen, brush and font.</summary>
    public class Graphics3D
    {
        internal Graphics3D(Graphics g, TChart chart)
        {
            Graphics = g;
            Chart = chart;
        }

        public Graphics Graphics { get; }
        public TChart Chart { get; }
        public ChartPen Pen { get; } = new ChartPen();
        public ChartBrush Brush { get; } = new ChartBrush();
        public ChartFont Font { get; } = new ChartFont();
        public StringAlignment TextAlign { get; set; } = StringAlignment.Near;

        public void Line(int x0, int y0, int x1, int y1)
        {
            using (var p = Pen.Create()) { Graphics.DrawLine(p, x0, y0, x1, y1); }
        }

        public void Line(Point p0, Point p1) => Line(p0.X, p0.Y, p1.X, p1.Y);

        public void Rectangle(Rectangle r)
        {
            // Only the brush's solid colour is used, so gradient, image, hatch style and
            // transparency are ignored here, whereas TeeChart fills with them when they are set.
            if (Brush.Visible) { using (var b = new SolidBrush(Brush.Color)) { Graphics.FillRectangle(b, r); } }
            if (Pen.Visible) { using (var p = Pen.Create()) { Graphics.DrawRectangle(p, r); } }
        }

        public void Rectangle(int x0, int y0, int x1, int y1) => Rectangle(System.Drawing.Rectangle.FromLTRB(x0, y0, x1, y1));

        public void Ellipse(Rectangle r)
        {
            if (Brush.Visible) { using (var b = new SolidBrush(Brush.Color)) { Graphics.FillEllipse(b, r); } }
            if (Pen.Visible) { using (var p = Pen.Create()) { Graphics.DrawEllipse(p, r); } }
        }

        /// <summary>An arrow from p0 to p1 with a head of the given size (pixels).</summary>
        public void Arrow(bool filled, Point p0, Point p1, int headWidth, int headHeight, int z, double unused)
        {
            // The z depth and the last argument are not used, so the arrow is flat; TeeChart
            // places it at depth z on its 3D canvas.
            using (var p = Pen.Create()) { Graphics.DrawLine(p, p0, p1); }
            var dx = p1.X - p0.X;
            var dy = p1.Y - p0.Y;
            var len = Math.Sqrt(dx * dx + dy * dy);
            if (len < 1) { return; }
            double ux = dx / len, uy = dy / len;
            var bx = p1.X - ux * headHeight;
            var by = p1.Y - uy * headHeight;
            var head = new[]
            {
                p1,
                new Point((int)(bx - uy * headWidth / 2), (int)(by + ux * headWidth / 2)),
                new Point((int)(bx + uy * headWidth / 2), (int)(by - ux * headWidth / 2)),
            };
            if (filled) { using (var b = new SolidBrush(Brush.Color)) { Graphics.FillPolygon(b, head); } }
            else { using (var p = Pen.Create()) { Graphics.DrawPolygon(p, head); } }
        }

        public void TextOut(int x, int y, string text)
        {
            using (var f = Font.Create())
            using (var b = new SolidBrush(Font.Color))
            {
                // TextAlign and the font's shadow are not applied, so text always starts at x,
                // whereas TeeChart's TextOut aligns the text at x by TextAlign and draws the
                // shadow when it is visible.
                Graphics.DrawString(text ?? "", f, b, x, y);
            }
        }

        public SizeF MeasureString(ChartFont font, string text)
        {
            using (var f = font.Create()) { return Graphics.MeasureString(text ?? "", f); }
        }

        public int TextWidth(string text) => (int)Math.Ceiling(MeasureString(Font, text).Width);

        public int TextHeight(string text) => (int)Math.Ceiling(MeasureString(Font, text).Height);
    }
}

namespace Steema.TeeChart.Drawing.GL
{
    /// <summary>OpenGL rendering is not rebuilt: the chart draws as usual.</summary>
    public class TeeOpenGL : System.ComponentModel.Component
    {
        public bool Active { get; set; }
        public TChart TeeChart { get; set; }
        public TChart Chart { get => TeeChart; set => TeeChart = value; }
        public GLLight Light0 { get; } = new GLLight();
        public GLLight Light1 { get; } = new GLLight();
        public GLLight Light2 { get; } = new GLLight();
        public int AmbientLight { get; set; } = 100;
        public int FontExtrusion { get; set; }
        public bool FontOutlines { get; set; }
        public double Shininess { get; set; } = 1;
        public bool TextureQuality { get; set; }
    }

    /// <summary>One OpenGL light (kept, nothing is lit).</summary>
    public class GLLight
    {
        public bool Visible { get; set; }
    }
}
