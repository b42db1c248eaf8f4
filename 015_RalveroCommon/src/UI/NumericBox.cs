/*
 * A TextBox that holds a decimal number. The typed text is checked when the box validates. The Up
 * and Down keys step the number by Increment. The limits in Range are shown in a tooltip and, when
 * one is set, in RangeLabel. SetRange converts a range of any numeric type to decimals first.
 */
using K = Ralvero.Common.Data.StringMixIn;
using Ralvero.Common.Data;

using System;
using System.ComponentModel;
using System.Windows.Forms;

namespace Ralvero.Common.UI
{
	[TypeConverter(typeof(CommentPropertyConverter))]
	public class NumericBox : TextBox
	{
		[DefaultValue(false)]
		public bool CanInputText { get; set; }
		private Ralvero.Common.Data.Range<decimal> _Range;
		private Label _RangeLable;
		public decimal Increment { get; set; }
		/// <summary>
		/// Holds the last text set through Text, and validation puts it back when it fails. Text
		/// the user types does not pass through that setter.
		/// </summary>
		private string _Text = "";
		private ToolTip ToolTip = new ToolTip();

		public event EventHandler ValueChanged = delegate { };

		public NumericBox()
		{
			this.Text = "0";
			Range = new Ralvero.Common.Data.Range<decimal>(0, 100, 1);
			CanInputText = false;
		}

		protected override void Dispose(bool disposing)
		{
			if(ToolTip != null) ToolTip.Dispose();
			ToolTip = null;
			_RangeLable = null;
			base.Dispose(disposing);
		}

		public Ralvero.Common.Data.Range<decimal> Range
		{
			get { return _Range; }
			set
			{
				_Range = value;
				RefreshRangeView();
			}
		}
		public override string Text
		{
			get { return base.Text; }
			set
			{
				_Text = value;
				base.Text = value;
			}
		}
		public void SetRange<T>(Ralvero.Common.Data.Range<T> rng) where T : struct, IComparable<T>
		{
			var dec_rng = default(Ralvero.Common.Data.Range<decimal>);
			dec_rng.Min = AnyToDecimal<T>(rng.Min);
			dec_rng.Max = AnyToDecimal<T>(rng.Max);
			if(rng.Step.HasValue)
				dec_rng.Step = AnyToDecimal<T>(rng.Step.Value);
			Range = dec_rng;
			// A range with no step makes the arrow keys move by 1.
			this.Increment = dec_rng.Step ?? 1;
		}

		public decimal Value
		{
			get { return K.ToDecimal(Text); }
			set { Text = value.ToString("G29"); }
		}

		public bool ValueValid
		{
			get { decimal dec; return K.TryToDecimal(Text, out dec); }
		}

		protected override void OnValidating(CancelEventArgs e)
		{
			try
			{
				decimal dec;
				if(this.Text != null && K.TryToDecimal(Text, out dec))
				{
					// For a value outside the range, ValidateValue returns something else and
					// control lands in the catch. An accepted value is rewritten with G29, so
					// "1.50" becomes "1.5".
					if(_Range.ValidateValue(dec) != dec) throw new Exception();
					this.Text = dec.ToString("G29");
				}
				else if(CanInputText == false)
					throw new Exception();
			}
			catch
			{
				MsgBox.Show(ResStr(1) + "   " + this._Range.Text);
				this.Text = _Text;
				e.Cancel = true;
			}
			base.OnValidating(e);
		}

		static string ResStr(int no) { return ResString.GetStr("UI_NumericBox", no); }

		[DefaultValue(null)]
		public Label RangeLabel
		{
			get { return _RangeLable; }
			set
			{
				_RangeLable = value;
				RefreshRangeView();
			}
		}

		private void RefreshRangeView()
		{
			var str = DesignMode ? "*** - ***" : _Range.Text;
			if(_RangeLable != null) _RangeLable.Text = str;
			if(ToolTip != null)
			{
				ToolTip.RemoveAll();
				ToolTip.SetToolTip(this, str);
			}
		}

		private decimal AnyToDecimal<T>(T value)
		{
			if(typeof(T) == typeof(float))
				return Convert.ToDecimal(value.ToString().ToDbl());
			return Convert.ToDecimal(value);
		}

		protected override void OnKeyDown(KeyEventArgs e)
		{
			base.OnKeyDown(e);
			if(e.Handled) return;
			if(e.KeyCode.EqualsAny(Keys.Down, Keys.Up)
				&& Increment != 0
				&& AcceptsReturn.Not()
				&& this.GetImeOn().Not())
			{
				decimal dec;
				if(!K.TryToDecimal(Text, out dec)) return;
				if(e.KeyCode == Keys.Down) dec -= Increment;
				if(e.KeyCode == Keys.Up) dec += Increment;
				// Example: Text "5" with Increment 1 and Up gives 6. The sum goes through
				// Range.ValidateValue before it is shown. In this class, ValueChanged is raised
				// only here and not for typed edits.
				this.Value = Range.ValidateValue(dec);
				e.Handled = true;
				ValueChanged(this, EventArgs.Empty);
			}
		}
	}
}
