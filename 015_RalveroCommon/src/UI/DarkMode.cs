/*
 * Holds a dark colour palette and applies it to buttons. It also defines a small form that shows
 * one trace line in full, in a read-only multiline text box that fills the form and scrolls both
 * ways. InitButton sets the fill, text and border colours of a ButtonEx and switches it to the
 * flat style, so the border colour takes effect.
 */
using System.Drawing;
using System.Windows.Forms;

namespace Ralvero.Common.UI
{
    /// <summary>暗い配色</summary>
    public static class DarkMode
    {
        public static Color BackColor { get; } = Color.FromArgb(45, 45, 48);
        public static Color DarkBackColor { get; } = Color.FromArgb(30, 30, 30);
        public static Color LightBackColor { get; } = Color.FromArgb(62, 62, 66);
        public static Color VeryLightBackColor { get; } = Color.FromArgb(104, 104, 104);
        public static Color TextColor { get; } = Color.FromArgb(241, 241, 241);

        /// <summary>Gives the button the dark colours.</summary>
        public static void InitButton(ButtonEx btn)
        {
            btn.FillColor = LightBackColor;
            btn.ForeColor = TextColor;
            btn.FlatStyle = FlatStyle.Flat;
            btn.FlatAppearance.BorderColor = VeryLightBackColor;
        }
    }

    /// <summary>TraceView の1行の全文</summary>
    internal class TraceViewDetailForm : Form
    {
        readonly TextBox _Text;

        public TraceViewDetailForm()
        {
            Text = "Trace";
            Size = new Size(640, 400);
            StartPosition = FormStartPosition.CenterParent;
            ShowInTaskbar = false;
            _Text = new TextBox { Multiline = true, ReadOnly = true, Dock = DockStyle.Fill, ScrollBars = ScrollBars.Both, WordWrap = false };
            Controls.Add(_Text);
        }

        public string Message
        {
            get => _Text.Text;
            // Line endings are normalised in two steps: every CRLF first becomes LF so that
            // existing pairs are not doubled, then every LF becomes CRLF, which the multiline
            // TextBox needs to break lines; for example "a\nb\r\nc" ends as "a\r\nb\r\nc", and
            // null shows as empty.
            set => _Text.Text = (value ?? "").Replace("\r\n", "\n").Replace("\n", "\r\n");
        }
    }
}
