/*
 * Lays child controls out in one horizontal row and draws an optional left header and underline.
 * The two enums name each child's horizontal and vertical place, with several alias values that
 * Normalize and Place fold together. LinerPanel stores the chosen values per child in two
 * dictionaries and reads them back, with defaults, on every layout pass. LinerPanelHeader holds
 * the header's settings and makes its owner lay out and repaint after any change, since its width
 * shifts the row and its text is painted by the panel. LinerPanelSeparator is a plain child that
 * paints a centred vertical bar.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using Ralvero.Common.Data;

namespace Ralvero.Common.UI
{
    /// <summary>LinerPanel の子の横の置き方</summary>
    public enum LinerPanelHorizontalDock
    {
        /// <summary>幅のまま、並びの順に置く</summary>
        None,
        /// <summary>左から詰める</summary>
        Left,
        /// <summary>右から詰める</summary>
        Right,
        /// <summary>残りの幅を埋める</summary>
        Fill,
        /// <summary>Same as Fill.</summary>
        Full,
        /// <summary>残りの幅の中央</summary>
        Center,
        /// <summary>Same as Center.</summary>
        Centering,
        /// <summary>Same as Center.</summary>
        Middle,
    }

    /// <summary>LinerPanel の子の縦の置き方</summary>
    public enum LinerPanelVerticalDock
    {
        /// <summary>Location のまま</summary>
        None,
        /// <summary>
        /// The row's top edge; the child keeps its own height.
        /// </summary>
        Top,
        /// <summary>
        /// The row's bottom edge; the child keeps its own height.
        /// </summary>
        Bottom,
        /// <summary>上下中央</summary>
        Center,
        /// <summary>Same as Center.</summary>
        CenterVertical,
        /// <summary>Same as Center.</summary>
        Middle,
        /// <summary>高さいっぱい</summary>
        Fill,
        /// <summary>Same as Fill.</summary>
        Stretch,
    }

    /// <summary>LinerPanel の左端の見出し</summary>
    [TypeConverter(typeof(ExpandableObjectConverter))]
    public class LinerPanelHeader
    {
        readonly LinerPanel _Owner;
        string _Text = "";
        int _Width = 100;
        /// <summary>
        /// Hidden by default, so a new panel gives the header no width and draws no text.
        /// </summary>
        bool _Visible;
        float _FontSize;
        Color _ForeColor = SystemColors.ControlText;
        Padding _Padding = new Padding(0, 0, 4, 0);
        ContentAlignment _TextAlign = ContentAlignment.MiddleLeft;

        /// <summary>
        /// Each header is tied to the panel that made it, and Changed always acts on that panel.
        /// </summary>
        internal LinerPanelHeader(LinerPanel owner) { _Owner = owner; }

        /// <summary>
        /// Layout is needed because Width and Visible move the children. Invalidate is needed
        /// because the text, font and colours are painted in the panel's OnPaint, not by a child
        /// control.
        /// </summary>
        void Changed() { _Owner.PerformLayout(); _Owner.Invalidate(); }

        /// <summary>
        /// Null is stored as an empty string, so Text and ToString never return null.
        /// </summary>
        public string Text { get => _Text; set { _Text = value ?? ""; Changed(); } }
        public int Width { get => _Width; set { _Width = value; Changed(); } }
        public bool Visible { get => _Visible; set { _Visible = value; Changed(); } }
        /// <summary>0 uses the panel's font size.</summary>
        public float FontSize { get => _FontSize; set { _FontSize = value; Changed(); } }
        public Color ForeColor { get => _ForeColor; set { _ForeColor = value; Changed(); } }
        public Padding Padding { get => _Padding; set { _Padding = value; Changed(); } }
        public ContentAlignment TextAlign { get => _TextAlign; set { _TextAlign = value; Changed(); } }

        /// <summary>
        /// The width the row gives up to the header: Width when shown, 0 when hidden, so a hidden
        /// header of Width 100 takes nothing.
        /// </summary>
        internal int LayoutWidth => Visible ? Width : 0;

        public override string ToString() => Text;
    }

    /// <summary>
    /// 子を横一列に並べるパネル。
    /// Each child has a horizontal place (Left/Right stack from the panel's edges in the order
    /// of docking, Fill shares what is left, Center sits in the middle of what is left) and a
    /// vertical place in the row, side by side inside the padding. A header may sit at the left.
    /// </summary>
    [TypeConverter(typeof(CommentPropertyConverter))]
    public class LinerPanel : Panel
    {
        /// <summary>
        /// Per-child horizontal places; a child with no entry counts as Left (see
        /// GetHorizontalDock).
        /// </summary>
        readonly Dictionary<Control, LinerPanelHorizontalDock> _HDocks = new Dictionary<Control, LinerPanelHorizontalDock>();
        /// <summary>
        /// Per-child vertical places; a child with no entry counts as Fill, so it stretches to the
        /// row's height.
        /// </summary>
        readonly Dictionary<Control, LinerPanelVerticalDock> _VDocks = new Dictionary<Control, LinerPanelVerticalDock>();

        public LinerPanel()
        {
            Header = new LinerPanelHeader(this);
            DoubleBuffered = true;
        }

        /// <summary>
        /// Content makes the designer write the header's own properties, which is needed because
        /// Header has no setter and is created in the constructor.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
        public LinerPanelHeader Header { get; }

        Color _UnderlineColor = SystemColors.ControlDark;
        bool _UnderlineVisible;

        /// <summary>下線の色</summary>
        public Color UnderlineColor { get => _UnderlineColor; set { _UnderlineColor = value; Invalidate(); } }

        /// <summary>下線を引くか</summary>
        public bool UnderlineVisible { get => _UnderlineVisible; set { _UnderlineVisible = value; Invalidate(); } }

        public void SetHorizontalDock(Control ctl, LinerPanelHorizontalDock dock)
        {
            // The entry is kept even for a control not yet in Controls; it takes effect once the
            // control is added and a layout runs.
            _HDocks[ctl] = dock;
            PerformLayout();
        }

        public LinerPanelHorizontalDock GetHorizontalDock(Control ctl)
            => _HDocks.TryGetValue(ctl, out var dock) ? dock : LinerPanelHorizontalDock.Left;

        public void SetVerticalDock(Control ctl, LinerPanelVerticalDock dock)
        {
            _VDocks[ctl] = dock;
            PerformLayout();
        }

        public LinerPanelVerticalDock GetVerticalDock(Control ctl)
            => _VDocks.TryGetValue(ctl, out var dock) ? dock : LinerPanelVerticalDock.Fill;

        /// <summary>
        /// Entries are dropped so a removed control is not held by the dictionaries; if it is added
        /// again, it starts with the defaults.
        /// </summary>
        protected override void OnControlRemoved(ControlEventArgs e)
        {
            _HDocks.Remove(e.Control);
            _VDocks.Remove(e.Control);
            base.OnControlRemoved(e);
        }

        /// <summary>
        /// Folds the alias values so the layout only deals with None, Left, Right, Fill and Center.
        /// </summary>
        static LinerPanelHorizontalDock Normalize(LinerPanelHorizontalDock d)
        {
            switch (d)
            {
                case LinerPanelHorizontalDock.Full: return LinerPanelHorizontalDock.Fill;
                case LinerPanelHorizontalDock.Centering:
                case LinerPanelHorizontalDock.Middle: return LinerPanelHorizontalDock.Center;
                default: return d;
            }
        }

        /// <summary>The children in docking order: like Dock, the last in Controls comes first.</summary>
        IEnumerable<Control> LayoutChildren => Controls.Cast<Control>().Reverse().Where(x => x.Visible);

        protected override void OnLayout(LayoutEventArgs levent)
        {
            base.OnLayout(levent);
            var area = DisplayRectangle; // already inside the padding
            // The header's width is cut from the left of the area; Math.Max keeps the width at 0
            // when the header is wider than the panel.
            area = new Rectangle(area.Left + Header.LayoutWidth, area.Top, Math.Max(area.Width - Header.LayoutWidth, 0), area.Height);

            // One row in docking order: Left and None keep their width, Fill shares what the others leave
            // (the designers place a None or Left item between two fills); Right items are pinned to the right end.
            int left = area.Left;
            int right = area.Right;
            var row = new List<Control>();
            var centers = new List<Control>();
            foreach (var c in LayoutChildren)
            {
                switch (Normalize(GetHorizontalDock(c)))
                {
                    // Right children are placed at once, in docking order, so the first sits at
                    // the right edge and each next one to its left. For example, with right at
                    // 300, widths 50 then 30 land at 250 and 220.
                    case LinerPanelHorizontalDock.Right:
                        right -= c.Width;
                        Place(c, right, c.Width, area);
                        break;
                    // Center children are held back until the row is placed, so they share only
                    // what Left and Fill leave.
                    case LinerPanelHorizontalDock.Center: centers.Add(c); break;
                    // None is treated like Left here.
                    default: row.Add(c); break;
                }
            }

            bool IsFill(Control c) => Normalize(GetHorizontalDock(c)) == LinerPanelHorizontalDock.Fill;
            var fillCount = row.Count(IsFill);
            // Example: 250 px between left and right, a Left child of 40 and two Fill children
            // give each (250 - 40) / 2 = 105. Integer division drops any odd pixel, and when the
            // others already exceed the gap, Fill children get a width of 0.
            int each = fillCount == 0 ? 0 : Math.Max(right - left - row.Where(x => IsFill(x).Not()).Sum(x => x.Width), 0) / fillCount;
            foreach (var c in row)
            {
                var w = IsFill(c) ? each : c.Width;
                Place(c, left, w, area);
                left += w;
            }

            if (centers.Count > 0)
            {
                int total = centers.Sum(x => x.Width);
                // Centers are placed as one group in the middle of the gap the row leaves. For
                // example, left 100, right 300 and widths 30 + 50 start at 100 + (200 - 80) / 2 =
                // 160. When Fill children have taken the gap, the group starts where the row ends.
                int x0 = left + Math.Max((right - left - total) / 2, 0);
                foreach (var c in centers)
                {
                    Place(c, x0, c.Width, area);
                    x0 += c.Width;
                }
            }
        }

        /// <summary>
        /// Takes x and width from the horizontal pass and derives y and height from the child's
        /// vertical place within the area.
        /// </summary>
        void Place(Control c, int x, int width, Rectangle area)
        {
            // None keeps the child's own Top and Height.
            int y = c.Top;
            int height = c.Height;
            switch (GetVerticalDock(c))
            {
                case LinerPanelVerticalDock.Top: y = area.Top; break;
                case LinerPanelVerticalDock.Bottom: y = area.Bottom - height; break;
                case LinerPanelVerticalDock.Center:
                case LinerPanelVerticalDock.CenterVertical:
                // For example, area top 5 and height 30 with a child 20 high gives y = 5 + 5 = 10.
                case LinerPanelVerticalDock.Middle: y = area.Top + (area.Height - height) / 2; break;
                case LinerPanelVerticalDock.Fill:
                case LinerPanelVerticalDock.Stretch:
                    y = area.Top;
                    height = area.Height;
                    break;
            }
            c.SetBounds(x, y, width, height);
        }

        /// <summary>
        /// proposedSize is not used. The width is the padding, the header and every visible child's
        /// width side by side, with Fill children counted at their current width. The height is the
        /// tallest child plus the vertical padding. For example, padding 3 all round, header 100
        /// and children 40 + 60 give 6 + 100 + 100 = 206.
        /// </summary>
        public override Size GetPreferredSize(Size proposedSize)
        {
            var children = LayoutChildren.ToList();
            int width = Padding.Horizontal + Header.LayoutWidth + children.Sum(x => x.Width);
            int height = Padding.Vertical + (children.Count == 0 ? 0 : children.Max(x => x.Height));
            return new Size(width, height);
        }

        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            if (UnderlineVisible)
            {
                using (var pen = new Pen(UnderlineColor))
                {
                    // The line runs along the panel's bottom pixel row, not inside the padding.
                    e.Graphics.DrawLine(pen, 0, Height - 1, Width, Height - 1);
                }
            }
            if (Header.Visible.Not() || Header.Text.IsNullOrEmpty()) { return; }
            // A separate font is made only when the header has its own size, taking the panel's
            // family and style.
            var font = Header.FontSize > 0 ? new Font(Font.FontFamily, Header.FontSize, Font.Style) : Font;
            try
            {
                // The text box starts inside both the panel's padding and the header's padding. It
                // is Header.Width minus the header's horizontal padding wide, and spans the
                // panel's height minus both vertical paddings.
                var rect = new Rectangle(Padding.Left + Header.Padding.Left, Padding.Top + Header.Padding.Top,
                    Header.Width - Header.Padding.Horizontal, Height - Padding.Vertical - Header.Padding.Vertical);
                TextRenderer.DrawText(e.Graphics, Header.Text, font, rect, Header.ForeColor, Flags(Header.TextAlign));
            }
            finally
            {
                // Only the font made here is disposed; the panel's own Font must stay alive.
                if (font != Font) { font.Dispose(); }
            }
        }

        /// <summary>
        /// Maps a ContentAlignment to TextRenderer flags, with word wrapping always on. Left and
        /// Top have no flag of their own, so BottomRight gives WordBreak | Right | Bottom and
        /// TopLeft gives WordBreak alone.
        /// </summary>
        internal static TextFormatFlags Flags(ContentAlignment align)
        {
            var f = TextFormatFlags.WordBreak;
            switch (align)
            {
                case ContentAlignment.TopCenter: case ContentAlignment.MiddleCenter: case ContentAlignment.BottomCenter: f |= TextFormatFlags.HorizontalCenter; break;
                case ContentAlignment.TopRight: case ContentAlignment.MiddleRight: case ContentAlignment.BottomRight: f |= TextFormatFlags.Right; break;
            }
            switch (align)
            {
                case ContentAlignment.MiddleLeft: case ContentAlignment.MiddleCenter: case ContentAlignment.MiddleRight: f |= TextFormatFlags.VerticalCenter; break;
                case ContentAlignment.BottomLeft: case ContentAlignment.BottomCenter: case ContentAlignment.BottomRight: f |= TextFormatFlags.Bottom; break;
            }
            return f;
        }
    }

    /// <summary>LinerPanel の区切り線 (縦線)</summary>
    public class LinerPanelSeparator : Control
    {
        Color _SeparatorColor = SystemColors.ControlDark;
        int _SeparatorWidth = 1;

        public LinerPanelSeparator()
        {
            // The default width of a separator in the row; with the default SeparatorWidth of 1,
            // the bar is drawn at x = (9 - 1) / 2 = 4.
            Width = 9;
            // Not selectable, so it does not take the focus.
            SetStyle(ControlStyles.Selectable, false);
            DoubleBuffered = true;
        }

        public Color SeparatorColor { get => _SeparatorColor; set { _SeparatorColor = value; Invalidate(); } }

        public int SeparatorWidth { get => _SeparatorWidth; set { _SeparatorWidth = value; Invalidate(); } }

        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            using (var brush = new SolidBrush(SeparatorColor))
            {
                // The bar is centred across the width and runs the full height.
                e.Graphics.FillRectangle(brush, (Width - SeparatorWidth) / 2, 0, SeparatorWidth, Height);
            }
        }
    }
}
