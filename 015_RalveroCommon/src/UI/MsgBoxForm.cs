/*
 * Builds a message box window in code: the message label sits in a scrolling panel docked at the
 * top, the icon box at the left and the button row at the bottom. RefreshMinimumSize then fits the
 * window to them. The width it computes depends on the label's text, the icon width set by SetIcon
 * and the buttons, so it gives the right size only after those are set.
 */
using System;
using System.Drawing;
using System.Windows.Forms;
using Ralvero.Common.Data;

namespace Ralvero.Common.UI
{
    /// <summary>MsgBox の画面: an icon, the message and the button row.</summary>
    internal class MsgBoxForm : Form
    {
        internal readonly Label lblMsg;
        internal readonly Panel panel5;
        internal readonly MsgBoxButtonMenu ButtonMenu;
        readonly PictureBox picIcon;

        public MsgBoxForm()
        {
            FormBorderStyle = FormBorderStyle.FixedDialog;
            MaximizeBox = false;
            MinimizeBox = false;
            ShowInTaskbar = false;
            StartPosition = FormStartPosition.Manual;
            // Size 11, in the resource font when one is named, otherwise in the system message box
            // font.
            Font = new Font(ResString.FontName.IsNullOrEmpty() ? SystemFonts.MessageBoxFont.Name : ResString.FontName, 11);
            Padding = new Padding(10);
            AutoScaleMode = AutoScaleMode.None;

            // The label's width is capped at 80% of the primary screen's working area, so long
            // lines wrap and the label grows in height instead.
            lblMsg = new Label { AutoSize = true, MaximumSize = new Size(Screen.PrimaryScreen.WorkingArea.Width * 8 / 10, 0), Padding = new Padding(4) };
            panel5 = new Panel { Dock = DockStyle.Top, AutoScroll = true };
            panel5.Controls.Add(lblMsg);
            // Width 0 until SetIcon gives it an icon, so the message starts at the left.
            picIcon = new PictureBox { Dock = DockStyle.Left, Width = 0, SizeMode = PictureBoxSizeMode.CenterImage };
            ButtonMenu = new MsgBoxButtonMenu { Dock = DockStyle.Bottom };

            Controls.Add(panel5);
            Controls.Add(picIcon);
            Controls.Add(ButtonMenu);
        }

        /// <summary>Kept for callers that re-assert TopMost when the box is activated.</summary>
        public bool TopMostFlag { get; set; }

        protected override void OnActivated(EventArgs e)
        {
            base.OnActivated(e);
            if (TopMostFlag) { TopMost = true; }
        }

        /// <summary>Sizes the box to its message (up to maxHeight) and its buttons.</summary>
        public void RefreshMinimumSize(int msgHeight, int maxHeight)
        {
            // For example, a 500 px message with a 48 px icon and 200 px of buttons gives max(588,
            // 240) = 588; the result is never less than 300.
            var width = Math.Max(lblMsg.PreferredSize.Width + picIcon.Width + 40, ButtonMenu.TotalButtonWidth + 40);
            width = Math.Max(width, 300);
            // The message part is capped at maxHeight. For example, msgHeight 900 with maxHeight
            // 600 gives 600 + button height + 20 padding + 10.
            var height = Math.Min(msgHeight, maxHeight) + ButtonMenu.Height + Padding.Vertical + 10;
            ClientSize = new Size(width, height);
            // MinimumSize takes the outer size, borders included, so the user cannot shrink the
            // box below its fitted size.
            MinimumSize = Size;
            // Centred again at its final size (it was placed while still at the default size).
            this.MoveCenterToMainScreen();
        }

        public void SetIcon(MessageBoxIcon icon)
        {
            Icon ico = null;
            switch (icon)
            {
                case MessageBoxIcon.Error: ico = SystemIcons.Error; break;
                case MessageBoxIcon.Warning: ico = SystemIcons.Warning; break;
                case MessageBoxIcon.Information: ico = SystemIcons.Information; break;
                case MessageBoxIcon.Question: ico = SystemIcons.Question; break;
            }
            // Any other icon value, such as None, keeps the icon box at width 0.
            if (ico == null)
            {
                picIcon.Width = 0;
                return;
            }
            picIcon.Image = ico.ToBitmap();
            picIcon.Width = 48;
        }
    }
}
