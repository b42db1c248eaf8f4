/*
 * Offers a true/false choice as two radio buttons whose checked state mirrors the field _Value.
 * Code sets Value, which checks the matching radio. A click changes a radio, and
 * Radio_CheckedChanged copies it into _Value and raises ValueChanged. Arrange splits the control
 * into two halves and runs again whenever the texts, orientation, order, layout or font change.
 */
using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using Ralvero.Common.Data;

namespace Ralvero.Common.UI
{
    /// <summary>
    /// 真偽の選択: two radio buttons (TrueText, FalseText) side by side or one above the other;
    /// ReversArrange puts the false choice first.
    /// </summary>
    [TypeConverter(typeof(CommentPropertyConverter))]
    [DefaultEvent(nameof(ValueChanged))]
    public class BoolBox : UserControl
    {
        readonly RadioButton _True;
        readonly RadioButton _False;
        /// <summary>
        /// Starts true to match _True being checked in the constructor.
        /// </summary>
        bool _Value = true;
        bool _IsVertical;
        bool _ReversArrange;

        public BoolBox()
        {
            _True = new RadioButton { Text = "true", Checked = true };
            _False = new RadioButton { Text = "false" };
            _True.CheckedChanged += Radio_CheckedChanged;
            _False.CheckedChanged += Radio_CheckedChanged;
            Controls.Add(_True);
            Controls.Add(_False);
            Size = new Size(160, 24);
            Arrange();
        }

        /// <summary>The user (or code) changed Value.</summary>
        public event EventHandler ValueChanged = delegate { };

        public bool Value
        {
            get => _Value;
            set
            {
                if (_Value == value) { return; }
                // _Value is set before the radio is checked, so the CheckedChanged that follows
                // finds no change and raises no ValueChanged.
                _Value = value;
                (value ? _True : _False).Checked = true;
            }
        }

        public string TrueText { get => _True.Text; set { _True.Text = value; Arrange(); } }

        public string FalseText { get => _False.Text; set { _False.Text = value; Arrange(); } }

        public BoolBoxStyle Style { get; set; } = BoolBoxStyle.Normal;

        public bool IsVertical { get => _IsVertical; set { _IsVertical = value; Arrange(); } }

        public bool ReversArrange { get => _ReversArrange; set { _ReversArrange = value; Arrange(); } }

        void Radio_CheckedChanged(object sender, EventArgs e)
        {
            // Checking one radio unchecks the other, and both fire this handler; only the one
            // becoming checked is handled.
            if (((RadioButton)sender).Checked.Not()) { return; }
            var v = sender == _True;
            var changed = _Value != v;
            _Value = v;
            if (changed) { ValueChanged(this, EventArgs.Empty); }
        }

        protected override void OnLayout(LayoutEventArgs e)
        {
            base.OnLayout(e);
            Arrange();
        }

        protected override void OnFontChanged(EventArgs e)
        {
            base.OnFontChanged(e);
            Arrange();
        }

        void Arrange()
        {
            // Returns when the radio buttons do not exist yet, as when an override calls Arrange
            // before the constructor body has created them.
            if (_True == null) { return; }
            var first = ReversArrange ? _False : _True;
            var second = ReversArrange ? _True : _False;
            // Each choice gets half of the box.
            if (IsVertical)
            {
                // Example: Height 25 gives the first choice 12 pixels and the second 13, so an odd
                // pixel goes to the second.
                first.Bounds = new Rectangle(0, 0, Width, Height / 2);
                second.Bounds = new Rectangle(0, Height / 2, Width, Height - Height / 2);
            }
            else
            {
                first.Bounds = new Rectangle(0, 0, Width / 2, Height);
                second.Bounds = new Rectangle(Width / 2, 0, Width - Width / 2, Height);
            }
        }
    }
}
