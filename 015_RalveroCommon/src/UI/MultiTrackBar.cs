/*
 * Provides a track bar with several thumbs, plus two small helpers. Each TrackBarItem stores its
 * value through its owner's Snap, so every assigned value is clamped to Minimum..Maximum and
 * rounded to Step. The owner maps values to pixels for painting and pixels back to values for
 * dragging. A mouse press picks the nearest thumb, drags move it, and Scroll fires only when the
 * snapped value changes. ControlList keeps a run of same-type child controls sized to a count, and
 * NumericBoxMixIn sets a numeric box's range before its value.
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
    /// <summary>A thumb of MultiTrackBar.</summary>
    public class TrackBarItem
    {
        readonly MultiTrackBar _Owner;
        double _Value;

        internal TrackBarItem(MultiTrackBar owner) { _Owner = owner; }

        public double Value
        {
            get => _Value;
            set
            {
                // Repainting the owner is enough, since the thumbs are drawn by the owner and are
                // not controls.
                _Value = _Owner.Snap(value);
                _Owner.Invalidate();
            }
        }
    }

    public class TrackBarScrollEventArgs : EventArgs
    {
        public TrackBarScrollEventArgs(TrackBarItem item) { Item = item; }

        /// <summary>The thumb the user moved.</summary>
        public TrackBarItem Item { get; }
    }

    /// <summary>
    /// つまみが複数のトラックバー: ItemCount thumbs on one scale from Minimum to Maximum in Steps;
    /// dragging a thumb raises Scroll.
    /// </summary>
    public class MultiTrackBar : Control
    {
        readonly List<TrackBarItem> _Items = new List<TrackBarItem>();
        TrackBarItem _Dragging;

        public MultiTrackBar()
        {
            SetStyle(ControlStyles.OptimizedDoubleBuffer | ControlStyles.AllPaintingInWmPaint | ControlStyles.ResizeRedraw | ControlStyles.UserPaint, true);
            // Starts with one thumb, so First has an item; setting ItemCount to 0 would make First
            // throw.
            ItemCount = 1;
        }

        public event EventHandler<TrackBarScrollEventArgs> Scroll = delegate { };

        public double Minimum { get; set; }
        public double Maximum { get; set; } = 10;
        public double Step { get; set; } = 1;

        public int ItemCount
        {
            get => _Items.Count;
            set
            {
                // Thumbs are added or removed only at the end, so existing thumbs keep their
                // values and their places in Items.
                while (_Items.Count < value) { _Items.Add(new TrackBarItem(this)); }
                while (_Items.Count > value) { _Items.RemoveAt(_Items.Count - 1); }
                Invalidate();
            }
        }

        [Browsable(false)]
        public IReadOnlyList<TrackBarItem> Items => _Items;

        [Browsable(false)]
        public TrackBarItem First => _Items[0];

        public void SetRange(Range<double> range)
        {
            Minimum = range.Min;
            Maximum = range.Max;
            // A range without a Step keeps the current one.
            Step = range.Step ?? Step;
            // Assigning each value to itself runs Snap again, moving the value into the new range
            // and onto the new steps.
            foreach (var i in _Items) { i.Value = i.Value; }
        }

        internal double Snap(double value)
        {
            value = Math.Min(Math.Max(value, Minimum), Maximum);
            // Example: Minimum 0, Maximum 10, Step 2.5 and value 6 give round(2.4) = 2, so 5.
            // Math.Round rounds halves to even, so 3.75 (1.5 steps) also gives 5. A Step of 0 or
            // less only clamps.
            return Step > 0 ? Minimum + Math.Round((value - Minimum) / Step) * Step : value;
        }

        int Left0 => 10;
        /// <summary>
        /// The scale leaves 10 px at each end for the thumbs; Width0 stays at least 1, so ToValue
        /// never divides by 0.
        /// </summary>
        int Width0 => Math.Max(Width - 20, 1);
        /// <summary>
        /// For example, Width 220 (Width0 200), range 0..10 and value 5 give 10 + 100 = 110. The
        /// 1e-9 floor keeps a zero-width range from dividing by zero.
        /// </summary>
        int ToX(double v) => Left0 + (int)Math.Round((v - Minimum) / Math.Max(Maximum - Minimum, 1e-9) * Width0);
        /// <summary>
        /// Not clamped: a point outside the scale gives a value outside the range, which Snap
        /// clamps when it is assigned.
        /// </summary>
        double ToValue(int x) => Minimum + (x - Left0) / (double)Width0 * (Maximum - Minimum);

        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            var y = Height / 2;
            e.Graphics.DrawLine(SystemPens.ControlDark, Left0, y, Left0 + Width0, y);
            if (Step > 0)
            {
                // The small tolerance lets the tick at Maximum be drawn when repeated adding of
                // Step lands just above it.
                for (var v = Minimum; v <= Maximum + Step * 1e-9; v += Step) { e.Graphics.DrawLine(SystemPens.ControlDark, ToX(v), y + 6, ToX(v), y + 9); }
            }
            foreach (var i in _Items)
            {
                var x = ToX(i.Value);
                e.Graphics.FillRectangle(SystemBrushes.Highlight, x - 4, y - 8, 8, 16);
            }
        }

        protected override void OnMouseDown(MouseEventArgs e)
        {
            base.OnMouseDown(e);
            // Ties go to the thumb earlier in Items, since OrderBy keeps order; with no thumbs,
            // nothing is dragged. Any mouse button starts a drag and moves the thumb at once.
            _Dragging = _Items.OrderBy(i => Math.Abs(ToX(i.Value) - e.X)).FirstOrDefault();
            MoveTo(e.X);
        }

        protected override void OnMouseMove(MouseEventArgs e)
        {
            base.OnMouseMove(e);
            // After the press, the thumb moves only while the left button is held.
            if (_Dragging != null && e.Button == MouseButtons.Left) { MoveTo(e.X); }
        }

        protected override void OnMouseUp(MouseEventArgs e)
        {
            base.OnMouseUp(e);
            _Dragging = null;
        }

        void MoveTo(int x)
        {
            if (_Dragging == null) { return; }
            var old = _Dragging.Value;
            _Dragging.Value = ToValue(x);
            // The value is compared after snapping, so a move within one step raises no Scroll.
            if (old != _Dragging.Value) { Scroll(this, new TrackBarScrollEventArgs(_Dragging)); }
        }
    }

    /// <summary>
    /// 同じ種類の子コントロールの列: Resize(n) makes n children of T in the parent (new ones set up
    /// by CtlInitMathod), in the order they were made.
    /// </summary>
    public class ControlList<T> : IEnumerable<T> where T : Control, new()
    {
        readonly Control _Parent;
        readonly List<T> _Items = new List<T>();

        public ControlList(Control parent) { _Parent = parent; }

        /// <summary>Sets up each new child.</summary>
        public System.Action<T> CtlInitMathod { get; set; }

        public int Count => _Items.Count;

        public T this[int index] => _Items[index];

        public void Resize(int count)
        {
            // Surplus children are removed from the end, taken out of the parent and disposed.
            while (_Items.Count > count)
            {
                var c = _Items[_Items.Count - 1];
                _Items.RemoveAt(_Items.Count - 1);
                _Parent.Controls.Remove(c);
                c.Dispose();
            }
            while (_Items.Count < count)
            {
                var c = new T();
                // The child is set up before it is added to the parent.
                CtlInitMathod?.Invoke(c);
                _Items.Add(c);
                // In a shown parent a new child would load (and draw) as it is added, before the caller gives it
                // its data: it joins hidden and is shown with the parent's next message.
                if (_Parent.IsHandleCreated && c.Visible)
                {
                    c.Visible = false;
                    // The check covers a child that a later Resize removed and disposed before
                    // this message runs.
                    _Parent.BeginInvoke((System.Action)(() => { if (c.IsDisposed.Not()) c.Visible = true; }));
                }
                _Parent.Controls.Add(c);
            }
        }

        public IEnumerator<T> GetEnumerator() => _Items.GetEnumerator();

        System.Collections.IEnumerator System.Collections.IEnumerable.GetEnumerator() => GetEnumerator();
    }

    public static class NumericBoxMixIn
    {
        /// <summary>Sets the box's range and value.</summary>
        public static void SetValue<T>(this NumericBox box, T value, Range<T> range) where T : struct, IComparable<T>
        {
            // The range is set before the value, and the value passes through range.ValidateValue
            // first.
            box.SetRange(range);
            box.Value = Convert.ToDecimal(range.ValidateValue(value));
        }
    }
}
