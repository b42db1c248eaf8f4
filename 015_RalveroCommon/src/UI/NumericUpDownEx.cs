/*
 * Extends NumericUpDown with a tooltip showing its limits, and with a validation step that rejects
 * non-numeric text unless CanInputText is set. Extension methods load a Range of any numeric type
 * into any NumericUpDown, read its limits back as a Range, and take typed text into Value.
 * SetRange refreshes the tooltip only when the control is a NumericUpDownEx.
 */
using K = Ralvero.Common.Data.StringMixIn;
using Ralvero.Common.Data;

using System;
using System.ComponentModel;
using System.Windows.Forms;

namespace Ralvero.Common.UI
{
	[TypeConverter(typeof(CommentPropertyConverter))]
	public class NumericUpDownEx : NumericUpDown
	{
		[DefaultValue(false)]
		public bool CanInputText { get; set; }
		private ToolTip ToolTip = new ToolTip();

		public NumericUpDownEx()
		{
			RefreshRangeView();
		}

		protected override void Dispose(bool disposing)
		{
			if(ToolTip != null) ToolTip.Dispose();
			ToolTip = null;
			base.Dispose(disposing);
		}

		internal void RefreshRangeView()
		{
			var str = DesignMode ? "*** - ***" : this.GetRange().Text;
			if(ToolTip != null)
			{
				ToolTip.RemoveAll();
				ToolTip.SetToolTip(this, str);
			}
		}

		protected override void OnValidating(CancelEventArgs e)
		{
			try
			{
				decimal dec;
				if(this.Text == null || K.TryToDecimal(Text, out dec) == false)
					if(this.CanInputText == false) throw new Exception();
			}
			catch
			{
				MsgBox.Show("入力値が正しくありません   " + this.GetRange().Text);
				// Only parsing is checked here; the limits are left to NumericUpDown. Non-numeric
				// text is replaced by the current Value, and cancelling keeps focus in the box.
				this.Text = this.Value.ToString();
				e.Cancel = true;
			}
			base.OnValidating(e);
		}
	}

	public static class NumericUpDownMixIn
	{
		/// <summary>
		/// The number in the box, what was typed taken in first: Mono's box takes typed text into Value only once it has
		/// marked the text as the user's, which it misses for the first change after the box wrote its own text (Value
		/// then keeps the number before).
		/// </summary>
		public static decimal TypedValue(this NumericUpDown num)
		{
			// Example: with Minimum 0 and Maximum 10, the text "12" sets Value to 10. Text that
			// does not parse leaves Value as it is.
			if (decimal.TryParse(num.Text, out var typed)) num.Value = Math.Min(Math.Max(typed, num.Minimum), num.Maximum);
			return num.Value;
		}

		public static void SetRange<T>(this NumericUpDown ctl, Ralvero.Common.Data.Range<T> rng) where T : struct, IComparable<T>
		{
			ctl.Minimum = AnyToDecimal<T>(rng.Min);
			ctl.Maximum = AnyToDecimal<T>(rng.Max);
			if(rng.Step.HasValue)
			{
				// DecimalPlaces comes from the range only when the range has a step. Without one,
				// the box shows whole numbers stepping by 1.
				ctl.DecimalPlaces = rng.DecimalPlaces;
				ctl.Increment = AnyToDecimal<T>(rng.Step.Value);
			}
			else
			{
				ctl.DecimalPlaces = 0;
				ctl.Increment = 1;
			}
			var ctl_ex = ctl as NumericUpDownEx;
			if(ctl_ex != null) ctl_ex.RefreshRangeView();
		}

		internal static Ralvero.Common.Data.Range<decimal> GetRange(this NumericUpDown ctl) { return new Ralvero.Common.Data.Range<decimal>() { Min = ctl.Minimum, Max = ctl.Maximum, Step = (decimal?)ctl.Increment }; }

		internal static bool GetCanInputText(this NumericUpDown ctl)
		{
			// A plain NumericUpDown counts as accepting text.
			var result = true;
			var ctlEx = ctl as NumericUpDownEx;
			if(ctlEx != null) result = ctlEx.CanInputText;
			return result;
		}

		private static decimal AnyToDecimal<T>(T value)
		{
			if(typeof(T) == typeof(float))
				return Convert.ToDecimal(value.ToString().ToDbl());
			return Convert.ToDecimal(value);
		}
	}
}
