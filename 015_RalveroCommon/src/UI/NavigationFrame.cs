using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Linq;
using System.Windows.Forms;
using Ralvero.Common.Data;

namespace Ralvero.Common.UI
{
    /// <summary>
    /// ページを順に見せる枠: Navigate shows a page filling the frame and keeps the one before it
    /// (hidden) for GoBack; Navigating may cancel a move.
    /// </summary>
    [TypeConverter(typeof(CommentPropertyConverter))]
    public class NavigationFrame : UserControl
    {
        public class NavigatingEventArgs : CancelEventArgs
        {
            public NavigatingEventArgs(Control page, Control currentPage)
            {
                Page = page;
                CurrentPage = currentPage;
            }

            /// <summary>The page about to be shown (null when going back to none).</summary>
            public Control Page { get; }

            /// <summary>The page shown now.</summary>
            public Control CurrentPage { get; }
        }

        readonly List<Control> _Pages = new List<Control>();

        public event EventHandler<NavigatingEventArgs> Navigating = delegate { };
        public event EventHandler Navigated = delegate { };

        /// <summary>The page shown (the last of the history).</summary>
        public Control CurrentPage => _Pages.LastOrDefault();

        /// <summary>The pages from the first to the shown one.</summary>
        public IReadOnlyList<Control> Pages => _Pages;

        public bool CanGoBack => _Pages.Count >= 2;

        /// <summary>Whether the history holds a page of the type.</summary>
        public bool ContainsPage(Type pageType) => _Pages.Any(x => x.GetType() == pageType);

        public void Navigate(Control page)
        {
            var args = new NavigatingEventArgs(page, CurrentPage);
            Navigating(this, args);
            if (args.Cancel) { return; }

            var old = CurrentPage;
            _Pages.Add(page);
            page.Dock = DockStyle.Fill;
            Controls.Add(page);
            page.Visible = true;
            page.BringToFront();
            if (old != null) { old.Visible = false; }
            Navigated(this, EventArgs.Empty);
        }

        /// <summary>Returns to the page before; the current one is disposed.</summary>
        public void GoBack()
        {
            if (CanGoBack.Not()) { return; }
            var back = _Pages[_Pages.Count - 2];
            var args = new NavigatingEventArgs(back, CurrentPage);
            Navigating(this, args);
            if (args.Cancel) { return; }

            var current = CurrentPage;
            _Pages.RemoveAt(_Pages.Count - 1);
            back.Visible = true;
            back.BringToFront();
            Controls.Remove(current);
            current.Dispose();
            Navigated(this, EventArgs.Empty);
        }

        /// <summary>Forgets (and disposes) every page before the current one.</summary>
        public void ClearBack()
        {
            foreach (var page in _Pages.Take(_Pages.Count - 1).ToList())
            {
                _Pages.Remove(page);
                Controls.Remove(page);
                page.Dispose();
            }
        }

        /// <summary>The frame that shows the control (its nearest parent frame), or null.</summary>
        public static NavigationFrame Of(Control ctl)
        {
            for (var p = ctl?.Parent; p != null; p = p.Parent)
            {
                if (p is NavigationFrame f) { return f; }
            }
            return null;
        }
    }

    /// <summary>
    /// WPF の要素を置く場所。WPF does not run here: a WinForms control given as Child is shown
    /// filling the host, anything else is kept but not shown.
    /// </summary>
    public class ElementHostEx : Control
    {
        object _Child;

        public object Child
        {
            get => _Child;
            set
            {
                if (_Child is Control old) { Controls.Remove(old); }
                _Child = value;
                if (value is Control c)
                {
                    c.Dock = DockStyle.Fill;
                    Controls.Add(c);
                }
            }
        }
    }

    /// <summary>Markdown の表示 (the text as it is, in a read-only box).</summary>
    public class MarkdownView : UserControl
    {
        readonly TextBox _Box;

        public MarkdownView()
        {
            _Box = new TextBox { Multiline = true, ReadOnly = true, Dock = DockStyle.Fill, ScrollBars = ScrollBars.Vertical, BorderStyle = BorderStyle.None };
            Controls.Add(_Box);
        }

        [Browsable(true), DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)]
        public override string Text
        {
            get => _Box.Text;
            set => _Box.Text = (value ?? "").Replace("\r\n", "\n").Replace("\n", "\r\n");
        }

        /// <summary>Kept for the caller; the plain view has no style sheet.</summary>
        public string StyleSheet { get; set; } = "";

        public bool ScrollBarsEnabled
        {
            get => _Box.ScrollBars != ScrollBars.None;
            set => _Box.ScrollBars = value ? ScrollBars.Vertical : ScrollBars.None;
        }

        /// <summary>Text size in percent.</summary>
        public int Zoom
        {
            get => (int)Math.Round(_Box.Font.Size / Font.Size * 100);
            set => _Box.Font = new System.Drawing.Font(Font.FontFamily, Font.Size * Math.Max(value, 10) / 100f);
        }
    }

    /// <summary>設定を編集するコントロールの変更の知らせ</summary>
    public class ConfigCtlChangeEventArgs : EventArgs
    {
        public ConfigCtlChangeEventArgs(object sender = null) { Control = sender as Control; }

        /// <summary>The control the user changed (null when unknown).</summary>
        public Control Control { get; }

        /// <summary>Whether the change is to be copied from the controls into the settings (false: only redraw).</summary>
        public bool DoCtlToConfig { get; set; } = true;
    }

    /// <summary>設定を編集するコントロールの基底: raise CtlChange when the user changes a value.</summary>
    public class ConfigCtlBase : UserControl
    {
        public event EventHandler<ConfigCtlChangeEventArgs> CtlChange = delegate { };

        protected void OnCtlChange(object sender) => CtlChange(this, new ConfigCtlChangeEventArgs(sender));

        protected void OnCtlChange() => OnCtlChange(null);
    }
}
