/*
 * Extends WinForms controls with colour and painting options. ButtonEx swaps its Image between an
 * enabled and a disabled picture. CheckBoxEx recolours its face whenever it is checked or
 * unchecked, and LabelEx draws a shadow or gradient text only when one is set. DoubleBufferPanel
 * turns on double buffering and runs batches of changes under one layout, and Caption paints a
 * coloured bar with black or white text. The classes share no state; each reacts to its own
 * property setters and to its paint or change events.
 */
using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using Ralvero.Common.Data;

namespace Ralvero.Common.UI
{
    /// <summary>
    /// ボタン: a FillColor that paints the face, and images for the enabled and disabled state.
    /// </summary>
    [TypeConverter(typeof(CommentPropertyConverter))]
    public class ButtonEx : Button
    {
        Color _FillColor = Color.Empty;
        Image _EnabledImage;
        Image _DisabledImage;

        public ButtonStyle Style { get; set; } = ButtonStyle.Normal;

        /// <summary>Second colour of the face gradient (Transparent: none).</summary>
        public Color FillColor2 { get; set; } = Color.Transparent;

        public ButtonBackgroundSizes BackgroundSize { get; set; } = ButtonBackgroundSizes.None;

        /// <summary>The face colour; Empty keeps BackColor.</summary>
        public Color FillColor
        {
            get => _FillColor;
            set
            {
                _FillColor = value;
                // An Empty FillColor leaves BackColor as it was rather than resetting it.
                if (value.IsEmpty.Not()) { BackColor = value; }
            }
        }

        public Image EnabledImage
        {
            get => _EnabledImage;
            set
            {
                _EnabledImage = value;
                RefreshImage();
            }
        }

        public Image DisabledImage
        {
            get => _DisabledImage;
            set
            {
                _DisabledImage = value;
                RefreshImage();
            }
        }

        protected override void OnEnabledChanged(EventArgs e)
        {
            base.OnEnabledChanged(e);
            RefreshImage();
        }

        void RefreshImage()
        {
            // When disabled without a DisabledImage, this falls back to EnabledImage. When the
            // choice is null, Image keeps whatever it showed before.
            var img = Enabled ? _EnabledImage : _DisabledImage ?? _EnabledImage;
            if (img != null) { Image = img; }
        }
    }

    /// <summary>チェックボックス (ボタン型にもなる)</summary>
    [TypeConverter(typeof(CommentPropertyConverter))]
    public class CheckBoxEx : CheckBox
    {
        Color _FillColor = Color.Empty;

        public ButtonStyle Style { get; set; } = ButtonStyle.Normal;

        /// <summary>Second colour of the face gradient (Transparent: none).</summary>
        public Color FillColor2 { get; set; } = Color.Transparent;

        /// <summary>How much darker the face is while checked (0 to 1).</summary>
        public double PressColorRate { get; set; } = 0.2;

        public Color FillColor
        {
            get => _FillColor;
            set
            {
                _FillColor = value;
                RefreshColor();
            }
        }

        protected override void OnCheckedChanged(EventArgs e)
        {
            base.OnCheckedChanged(e);
            RefreshColor();
        }

        void RefreshColor()
        {
            // With no FillColor, the check box keeps its own BackColor and PressColorRate has no
            // effect.
            if (_FillColor.IsEmpty) { return; }
            // A checked face is ColorMixIn.Blend of FillColor with black at PressColorRate; an
            // unchecked face shows FillColor itself.
            BackColor = Checked ? Data.ColorMixIn.Blend(_FillColor, Color.Black, PressColorRate) : _FillColor;
        }
    }

    /// <summary>影つきのラベル</summary>
    [TypeConverter(typeof(CommentPropertyConverter))]
    public class LabelEx : Label
    {
        public Color ShadowColor { get; set; } = Color.Empty;

        public Point ShadowOffset { get; set; } = new Point(1, 1);

        public System.Drawing.Drawing2D.LinearGradientMode GradientMode { get; set; }

        public bool WordWrap { get; set; } = true;

        /// <summary>Second colour of the text gradient (Empty: plain ForeColor).</summary>
        public Color ForeColor2 { get; set; } = Color.Empty;

        protected override void OnPaint(PaintEventArgs e)
        {
            // A fully transparent shadow counts as none, so without ForeColor2 the stock Label
            // painting runs.
            if ((ShadowColor.IsEmpty || ShadowColor.A == 0) && ForeColor2.IsEmpty)
            {
                base.OnPaint(e);
                return;
            }
            if (ForeColor2.IsEmpty.Not())
            {
                // LinearGradientBrush does not accept a zero-size rectangle, so a 1 by 1 rectangle
                // is used while the label has no area. This path draws left-aligned with
                // DrawString, so TextAlign and WordWrap are not applied.
                using (var b = new System.Drawing.Drawing2D.LinearGradientBrush(ClientRectangle.Width > 0 && ClientRectangle.Height > 0 ? ClientRectangle : new Rectangle(0, 0, 1, 1), ForeColor, ForeColor2, GradientMode))
                using (var fmt = new StringFormat { Alignment = StringAlignment.Near })
                {
                    if (ShadowColor.IsEmpty.Not() && ShadowColor.A > 0)
                    {
                        // The shadow is drawn first, shifted by ShadowOffset, so the text lands on
                        // top of it.
                        using (var sb = new SolidBrush(ShadowColor)) { e.Graphics.DrawString(Text, Font, sb, new RectangleF(ShadowOffset.X, ShadowOffset.Y, Width, Height), fmt); }
                    }
                    e.Graphics.DrawString(Text, Font, b, new RectangleF(0, 0, Width, Height), fmt);
                }
                return;
            }
            // Only a shadow is set here. Both passes use the same flags, so the shadow lines up
            // with the text one ShadowOffset away.
            var flags = TextFormatFlagsFor(TextAlign) | (WordWrap ? TextFormatFlags.WordBreak : TextFormatFlags.SingleLine);
            var rect = ClientRectangle;
            rect.Offset(ShadowOffset);
            TextRenderer.DrawText(e.Graphics, Text, Font, rect, ShadowColor, flags);
            TextRenderer.DrawText(e.Graphics, Text, Font, ClientRectangle, ForeColor, flags);
        }

        static TextFormatFlags TextFormatFlagsFor(ContentAlignment align)
        {
            // Default means left and top, both zero, so only centre, right, middle and bottom add
            // flags. Example: MiddleRight gives Right plus VerticalCenter, and TopLeft stays
            // Default.
            var f = TextFormatFlags.Default;
            if ((align & (ContentAlignment.TopCenter | ContentAlignment.MiddleCenter | ContentAlignment.BottomCenter)) != 0) { f |= TextFormatFlags.HorizontalCenter; }
            if ((align & (ContentAlignment.TopRight | ContentAlignment.MiddleRight | ContentAlignment.BottomRight)) != 0) { f |= TextFormatFlags.Right; }
            if ((align & (ContentAlignment.MiddleLeft | ContentAlignment.MiddleCenter | ContentAlignment.MiddleRight)) != 0) { f |= TextFormatFlags.VerticalCenter; }
            if ((align & (ContentAlignment.BottomLeft | ContentAlignment.BottomCenter | ContentAlignment.BottomRight)) != 0) { f |= TextFormatFlags.Bottom; }
            return f;
        }
    }

    /// <summary>ピクチャボックス</summary>
    public class PictureBoxEx : PictureBox
    {
    }

    /// <summary>ちらつかないパネル</summary>
    public class DoubleBufferPanel : Panel
    {
        public DoubleBufferPanel()
        {
            DoubleBuffered = true;
            // AllPaintingInWmPaint skips the separate background erase, which together with the
            // buffer keeps the panel from flickering.
            SetStyle(ControlStyles.OptimizedDoubleBuffer | ControlStyles.AllPaintingInWmPaint, true);
        }

        /// <summary>When set, the panel's size does not follow its contents.</summary>
        public bool Fixed { get; set; }

        /// <summary>Whether code may show and hide the children.</summary>
        public bool CanChangeChildControlVisible { get; set; } = true;

        /// <summary>Runs the changes with the layout suspended, then lays out and draws once.</summary>
        public void Execute(System.Action action)
        {
            // The finally block resumes layout even when action throws, so the panel is not left
            // suspended; the exception still reaches the caller.
            SuspendLayout();
            try { action(); }
            finally
            {
                ResumeLayout(true);
                // Invalidating with true redraws the children as well as the panel.
                Invalidate(true);
            }
        }
    }

    /// <summary>見出し: a bar with the text, drawn in the style's colours.</summary>
    [TypeConverter(typeof(CommentPropertyConverter))]
    public class Caption : Label
    {
        Color _CaptionBackColor = Color.Empty;

        public Caption()
        {
            // With AutoSize off, the bar stays at the fixed height of 24 whatever the text.
            AutoSize = false;
            Height = 24;
            TextAlign = ContentAlignment.MiddleLeft;
            Padding = new Padding(4, 0, 0, 0);
        }

        public CaptionStyle Style { get; set; } = CaptionStyle.Normal;

        public Color CaptionBackColor
        {
            get => _CaptionBackColor;
            set
            {
                _CaptionBackColor = value;
                // Repaints at once because OnPaint reads this colour directly.
                Invalidate();
            }
        }

        protected override void OnPaint(PaintEventArgs e)
        {
            // An Empty colour uses the system active caption colour.
            var back = CaptionBackColor.IsEmpty ? SystemColors.ActiveCaption : CaptionBackColor;
            using (var brush = new SolidBrush(back))
            {
                e.Graphics.FillRectangle(brush, ClientRectangle);
            }
            // The text colour comes from ColorMixIn.IsLight: black on a light bar, otherwise
            // white. ForeColor and TextAlign are not used.
            var fore = Data.ColorMixIn.IsLight(back) ? Color.Black : Color.White;
            // Example: a width of 200 with a left padding of 4 gives a text area starting at x 4
            // and 196 wide, cut with an ellipsis when the text is too long.
            var rect = new Rectangle(Padding.Left, 0, Width - Padding.Horizontal, Height);
            TextRenderer.DrawText(e.Graphics, Text, Font, rect, fore, TextFormatFlags.VerticalCenter | TextFormatFlags.Left | TextFormatFlags.EndEllipsis);
        }
    }
}
