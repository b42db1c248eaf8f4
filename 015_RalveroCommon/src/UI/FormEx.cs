using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using Ralvero.Common.Data;

namespace Ralvero.Common.UI
{
    /// <summary>フォームの基底: the program's font on load, and Esc / Enter keys for dialogs.</summary>
    [TypeConverter(typeof(CommentPropertyConverter))]
    public class FormEx : Form
    {
        /// <summary>Runs the action on the form's thread (at once when already on it).</summary>
        public void InvokeIfRequired(System.Action action) => ControlMixIn.InvokeIfRequired(this, action);

        /// <summary>True while the form is open in a designer.</summary>
        protected bool IsDesignMode => DesignMode || LicenseManager.UsageMode == LicenseUsageMode.Designtime;

        protected override void OnLoad(EventArgs e)
        {
            if (IsDesignMode.Not()) { this.ChangeFont(); }
            base.OnLoad(e);
        }
    }

    /// <summary>ダイアログの基底: closes with Cancel on Esc.</summary>
    public class DialogBase : FormEx
    {
        public DialogBase()
        {
            KeyPreview = true;
            StartPosition = FormStartPosition.CenterParent;
            ShowInTaskbar = false;
            MinimizeBox = false;
        }

        protected override bool ProcessDialogKey(Keys keyData)
        {
            if (keyData == Keys.Escape && CancelButton == null)
            {
                DialogResult = DialogResult.Cancel;
                Close();
                return true;
            }
            return base.ProcessDialogKey(keyData);
        }
    }

    /// <summary>しばらくして消えるお知らせ</summary>
    public static class Toast
    {
        /// <summary>How long a toast stays.</summary>
        public static TimeSpan Duration { get; set; } = TimeSpan.FromSeconds(3);

        public static void Show(string msg) => Show(null, msg);

        /// <summary>Shows the text near the bottom of the owner (or of the screen) for a while, without taking the focus.</summary>
        public static void Show(Form owner, string msg) => Show(owner, msg, (int)Duration.TotalMilliseconds);

        /// <summary>As Show(owner, msg), shown for the given milliseconds.</summary>
        public static void Show(Form owner, string msg, int milliseconds)
        {
            Data.Log.Add("Toast", msg, false);
            if (Application.MessageLoop.Not()) { return; }
            var form = new ToastForm(msg);
            var area = owner != null && owner.IsHandleCreated ? owner.Bounds : ValdaTec.MainScreen.WorkingArea;
            form.Location = new Point(area.Left + (area.Width - form.Width) / 2, area.Bottom - form.Height - 40);
            form.Show();
            var timer = new Timer { Interval = Math.Max(1, milliseconds) };
            timer.Tick += (s, e) =>
            {
                timer.Dispose();
                form.Close();
            };
            timer.Start();
        }

        class ToastForm : Form
        {
            public ToastForm(string msg)
            {
                FormBorderStyle = FormBorderStyle.None;
                ShowInTaskbar = false;
                StartPosition = FormStartPosition.Manual;
                TopMost = true;
                BackColor = Color.FromArgb(50, 50, 50);
                Opacity = 0.9;
                var label = new Label
                {
                    Text = msg,
                    ForeColor = Color.White,
                    AutoSize = true,
                    MaximumSize = new Size(600, 0),
                    Padding = new Padding(16, 10, 16, 10),
                    Font = new Font(SystemFonts.MessageBoxFont.FontFamily, 11),
                };
                Controls.Add(label);
                ClientSize = label.PreferredSize;
            }

            protected override bool ShowWithoutActivation => true;
        }
    }
}
