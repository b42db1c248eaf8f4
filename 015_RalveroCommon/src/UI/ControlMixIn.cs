using System;
using System.Collections.Generic;
using System.Drawing;
using System.Drawing.Imaging;
using System.Linq;
using System.Reflection;
using System.Text.RegularExpressions;
using System.Windows.Forms;
using Ralvero.Common.Data;

namespace Ralvero.Common.UI
{
    /// <summary>画面まわりの共通値</summary>
    public static class ValdaTec
    {
        /// <summary>主画面 (アプリの最初のフォームがある画面)</summary>
        public static Screen MainScreen
            => Application.OpenForms.Count > 0 ? Screen.FromControl(Application.OpenForms[0]) : Screen.PrimaryScreen;
    }

    public static class ControlMixIn
    {
        /// <summary>コントロールの既定の背景色</summary>
        public static Color DefaultControlColor { get; set; } = SystemColors.Control;

        /// <summary>ChangeFont が使うフォント名 (空なら ResString.FontName)</summary>
        public static string ForcedFontName { get; set; } = "";

        /// <summary>ChangeFont が掛けるフォントサイズの倍率</summary>
        public static float ForcedFontSizeRate { get; set; } = 1f;

        static string FontName => ForcedFontName.IsNullOrEmpty() ? ResString.FontName : ForcedFontName;

        /// <summary>Gives the control and its children the program's font (name and size rate).</summary>
        public static void ChangeFont(this Control ctl)
        {
            var name = FontName;
            if (name.IsNullOrEmpty() && ForcedFontSizeRate == 1f) { return; }
            // No layout while the fonts change: a window still in its constructor (its fields not yet set) would run its
            // resize handlers; one that is shown lays out once at the end.
            ctl.SuspendLayout();
            try
            {
                foreach (var c in ctl.GetAllControls().Prepend(ctl))
                {
                    if (c.Font.Name == (name.IsNullOrEmpty() ? c.Font.Name : name) && ForcedFontSizeRate == 1f) { continue; }
                    c.Font = new Font(name.IsNullOrEmpty() ? c.Font.FontFamily.Name : name, c.Font.Size * ForcedFontSizeRate, c.Font.Style);
                }
            }
            finally
            {
                ctl.ResumeLayout(ctl.Visible);
            }
        }

        public static void ChangeFont(this Control ctl, Control parent) => ctl.ChangeFont();

        /// <summary>All controls below ctl, depth first.</summary>
        public static IEnumerable<Control> GetAllControls(this Control ctl)
        {
            foreach (Control c in ctl.Controls)
            {
                yield return c;
                foreach (var cc in c.GetAllControls()) { yield return cc; }
            }
        }

        /// <summary>Numbers TabIndex of the children by position (top to bottom, left to right), all levels.</summary>
        public static void RefreshTabIndex(this Control ctl)
        {
            int i = 0;
            foreach (var c in ctl.Controls.Cast<Control>().OrderBy(x => x.Top).ThenBy(x => x.Left))
            {
                c.TabIndex = i++;
                c.RefreshTabIndex();
            }
        }

        /// <summary>Whether the control can take the focus (ControlStyles.Selectable).</summary>
        public static void SetSelectable(this Control ctl, bool selectable)
        {
            typeof(Control).GetMethod("SetStyle", BindingFlags.Instance | BindingFlags.NonPublic)
                .Invoke(ctl, new object[] { ControlStyles.Selectable, selectable });
        }

        public static void SetDoubleBuffered(this Control ctl, bool value)
        {
            typeof(Control).GetProperty("DoubleBuffered", BindingFlags.Instance | BindingFlags.NonPublic).SetValue(ctl, value);
        }

        /// <summary>Sets DoubleBuffered of the control (and, with children, of every control in it).</summary>
        public static void SetDoubleBuffered(this Control ctl, bool value, bool children)
        {
            ctl.SetDoubleBuffered(value);
            if (children.Not()) { return; }
            foreach (Control child in ctl.Controls) { child.SetDoubleBuffered(value, true); }
        }

        public static void InvokeIfRequired(this Control ctl, System.Action action)
        {
            if (ctl.InvokeRequired) { ctl.Invoke(action); }
            else { action(); }
        }

        public static IAsyncResult BeginInvoke(this Control ctl, System.Action action) => ctl.BeginInvoke((Delegate)action);

        public static void BeginInvokeIfRequired(this Control ctl, System.Action action)
        {
            if (ctl.InvokeRequired) { ctl.BeginInvoke(action); }
            else { action(); }
        }

        public static T InvokeAndCast<T>(this Control ctl, System.Func<T> func)
            => ctl.InvokeRequired ? (T)ctl.Invoke(func) : func();

        /// <summary>The tag as T, or def when it is not one.</summary>
        public static T TagOrDefault<T>(this Control ctl, T def) => ctl.Tag is T t ? t : def;

        public static T TagOrDefault<T>(this Control ctl) => ctl.TagOrDefault(default(T));

        /// <summary>
        /// The siblings named like first with another number at the end (btn0, btn1, ...), keyed by
        /// that number.
        /// </summary>
        public static SortedList<int, T> CreateControlList<T>(this Control parent, T first) where T : Control
        {
            var prefix = Regex.Replace(first.Name, @"\d+$", "");
            var ret = new SortedList<int, T>();
            foreach (var c in (first.Parent ?? parent).Controls.OfType<T>())
            {
                var m = Regex.Match(c.Name, "^" + Regex.Escape(prefix) + @"(\d+)$");
                if (m.Success) { ret[int.Parse(m.Groups[1].Value)] = c; }
            }
            return ret;
        }

        public static bool IsNullOrEmpty(this Control.ControlCollection controls) => controls == null || controls.Count == 0;

        /// <summary>IME が入力中 (On) か</summary>
        public static bool GetImeOn(this Control ctl) => ctl.ImeMode == ImeMode.On || ctl.ImeMode == ImeMode.Hiragana || ctl.ImeMode == ImeMode.Katakana;

        /// <summary>Whether the mouse cursor is over the control.</summary>
        public static bool IsUnderCursor(this Control ctl)
            => ctl.IsHandleCreated && ctl.Visible && ctl.ClientRectangle.Contains(ctl.PointToClient(Cursor.Position));
    }

    public static class FormMixIn
    {
        /// <summary>Shows the form modally and disposes it afterwards.</summary>
        public static DialogResult ShowDialogAndDispose(this Form form)
        {
            using (form) { return form.ShowDialog(); }
        }

        public static DialogResult ShowDialogAndDispose(this Form form, IWin32Window owner)
        {
            using (form) { return owner == null ? form.ShowDialog() : form.ShowDialog(owner); }
        }

        /// <summary>Centers the form on the main screen.</summary>
        public static void MoveCenterToMainScreen(this Form form)
        {
            var area = ValdaTec.MainScreen.WorkingArea;
            form.StartPosition = FormStartPosition.Manual;
            form.Location = new Point(area.Left + (area.Width - form.Width) / 2, area.Top + (area.Height - form.Height) / 2);
        }
    }

    public static class DialogResultMixIn
    {
        public static bool IsOk(this DialogResult result) => result == DialogResult.OK || result == DialogResult.Yes;

        public static bool IsNotOk(this DialogResult result) => result.IsOk().Not();

        public static bool IsCancel(this DialogResult result) => result == DialogResult.Cancel || result == DialogResult.No || result == DialogResult.Abort || result == DialogResult.None;

        /// <summary>Leaves the job (a cancel) unless the result is OK.</summary>
        public static void IfNotOkThenCancel(this DialogResult result)
        {
            if (result.IsNotOk()) { Data.Err.Common.ThrowCancel(); }
        }
    }

    public static class FontMixIn
    {
        /// <summary>描画したときの幅</summary>
        public static int PreferredWidth(this Font font, string text) => TextRenderer.MeasureText(text, font).Width;

        /// <summary>描画したときの大きさ</summary>
        public static Size PreferredSize(this Font font, string text) => TextRenderer.MeasureText(text, font);

        /// <summary>The widest of the texts.</summary>
        public static int MaxPreferredWidth(this Font font, IEnumerable<string> texts) => texts.Select(x => font.PreferredWidth(x)).DefaultIfEmpty(0).Max();

        /// <summary>描画したときの高さ</summary>
        public static int PreferredHeight(this Font font, string text) => TextRenderer.MeasureText(text, font).Height;

        /// <summary>The same font under another family name (the font itself when the name is empty).</summary>
        public static Font CreateNameChangedFont(this Font font, string name)
            => name.IsNullOrEmpty() ? font : new Font(name, font.Size, font.Style, font.Unit, font.GdiCharSet);

        /// <summary>The same font, bold or not.</summary>
        public static Font CreateBoldChangedFont(this Font font, bool bold = true)
            => new Font(font, bold ? font.Style | FontStyle.Bold : font.Style & ~FontStyle.Bold);

        /// <summary>The same font in another size.</summary>
        public static Font CreateSizeChangedFont(this Font font, float size) => new Font(font.FontFamily, size, font.Style, font.Unit);
    }

    public static class DrawingMixIn
    {
        public static Point GetCenter(this Rectangle rect) => new Point(rect.Left + rect.Width / 2, rect.Top + rect.Height / 2);

    }

    public static class DockStyleMixIn
    {
        /// <summary>左右に付く (Left / Right)</summary>
        public static bool IsHorizontall(this DockStyle dock) => dock == DockStyle.Left || dock == DockStyle.Right;

        /// <summary>上下に付く (Top / Bottom)</summary>
        public static bool IsVertical(this DockStyle dock) => dock == DockStyle.Top || dock == DockStyle.Bottom;
    }

    public static class ImageMixIn
    {
        /// <summary>A copy with the colours inverted (for dark backgrounds).</summary>
        public static Image Invert(this Image image)
        {
            var bmp = new Bitmap(image.Width, image.Height);
            using (var g = Graphics.FromImage(bmp))
            using (var attr = new ImageAttributes())
            {
                attr.SetColorMatrix(new ColorMatrix(new[]
                {
                    new float[] { -1, 0, 0, 0, 0 },
                    new float[] { 0, -1, 0, 0, 0 },
                    new float[] { 0, 0, -1, 0, 0 },
                    new float[] { 0, 0, 0, 1, 0 },
                    new float[] { 1, 1, 1, 0, 1 },
                }));
                g.DrawImage(image, new Rectangle(0, 0, bmp.Width, bmp.Height), 0, 0, image.Width, image.Height, GraphicsUnit.Pixel, attr);
            }
            return bmp;
        }
    }

    /// <summary>The browser engine a WebBrowser emulates (Internet Explorer versions).</summary>
    public enum WebBrowserRenderingMode { IE7 = 7000, IE8 = 8000, IE9 = 9000, IE10 = 10000, IE11 = 11000, Edge = 11001 }

    public static class WebBrowserMixIn
    {
        /// <summary>The rendering mode asked for (kept per browser). On Windows the IE emulation is a per-program registry
        /// value (FEATURE_BROWSER_EMULATION); Mono's WebBrowser has no IE engine, so nothing more is done here.</summary>
        public static void SetRenderingMode(this WebBrowser browser, WebBrowserRenderingMode mode)
        {
        }
    }

    public static class ComboBoxMixIn
    {
        /// <summary>Fills the list; each item shows as its text.</summary>
        public static void Set<T>(this ComboBox.ObjectCollection items, IEnumerable<T> values)
            => items.Set(values, x => x?.ToString() ?? "");

        /// <summary>Fills the list; each item shows as name(item), and SelectedItem&lt;T&gt;() gives the item back.</summary>
        public static void Set<T>(this ComboBox.ObjectCollection items, IEnumerable<T> values, System.Func<T, string> name)
        {
            items.Clear();
            items.AddRange(values.Select(x => (object)new Nameable<T>(name(x), x)).ToArray());
        }

        public static void Set<T>(this ComboBox.ObjectCollection items, System.Func<T, string> name, IEnumerable<T> values)
            => items.Set(values, name);

        /// <summary>Widens the drop-down list to the widest item text (never narrower than the box).</summary>
        public static void RefreshDropDownWidth(this ComboBox cbo)
        {
            var width = cbo.Width;
            foreach (var item in cbo.Items)
            {
                width = Math.Max(width, TextRenderer.MeasureText(cbo.GetItemText(item) ?? "", cbo.Font).Width + SystemInformation.VerticalScrollBarWidth + 4);
            }
            cbo.DropDownWidth = width;
        }

        /// <summary>Adds one item shown as text; SelectedItem&lt;T&gt;() gives the value back.</summary>
        public static int Add<T>(this ComboBox.ObjectCollection items, string text, T value)
            => items.Add(new Nameable<T>(text, value));

        /// <summary>The selected item (unwrapped), or default.</summary>
        public static T SelectedItem<T>(this ComboBox cbo) => Unwrap<T>(cbo.SelectedItem);

        /// <summary>Selects the item equal to value; nothing is selected when none is.</summary>
        public static void SelectItem<T>(this ComboBox cbo, T value)
        {
            for (int i = 0; i < cbo.Items.Count; i++)
            {
                if (Equals(Unwrap<object>(cbo.Items[i]), value))
                {
                    cbo.SelectedIndex = i;
                    return;
                }
            }
            if (cbo.DropDownStyle != ComboBoxStyle.DropDownList && value is string s) { cbo.Text = s; }
            else { cbo.SelectedIndex = -1; }
        }

        static T Unwrap<T>(object item)
        {
            if (item == null) { return default; }
            var type = item.GetType();
            if (type.IsGenericType && type.GetGenericTypeDefinition() == typeof(Nameable<>))
            {
                item = type.GetProperty("Value").GetValue(item);
            }
            return item is T t ? t : default;
        }
    }
}
