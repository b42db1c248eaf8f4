/*
 * Carries a switch over Value for cases that run actions. Matched records that some Case has
 * matched, and Done that an action has run. A Case without an action only sets Matched, so the
 * next Case with an action runs whatever its own test says, like stacked case labels. Once Done is
 * set, every later Case, Default and Exception does nothing. Example: for Value 1, Case(1).Case(2,
 * act) runs act.
 */
using System;

namespace Ralvero.Common
{
	public class SwitchActionResult<TValue>
	{
		private TValue Value
		{
			get;
		}

		private bool Done
		{
			get; set;
		} = false;

		private bool Matched
		{
			get; set;
		} = false;

		internal SwitchActionResult(SwitchResult<TValue> result)
		{
			Value = result.Value;
			Matched = result.Matched;
		}

		public SwitchActionResult<TValue> Case(Func<TValue, bool> matching, Action<TValue> action)
		{
			if (Done)
			{
				return this;
			}
			// When Matched is already true, the predicate is not called at all.
			if (!Matched && !matching(Value))
			{
				return this;
			}
			Matched = Done = true;
			action(Value);
			return this;
		}

		public SwitchActionResult<TValue> Case(Func<TValue, bool> matching, Action action)
		{
			if (Done)
			{
				return this;
			}
			if (!Matched && !matching(Value))
			{
				return this;
			}
			Matched = Done = true;
			action();
			return this;
		}

		public SwitchActionResult<TValue> Case(TValue matchValue, Action<TValue> action)
		{
			if (Done)
			{
				return this;
			}
			if (!Matched && !EqualsValue(Value, matchValue))
			{
				return this;
			}
			Matched = Done = true;
			action(Value);
			return this;
		}

		public SwitchActionResult<TValue> Case(TValue matchValue, Action action)
		{
			if (Done)
			{
				return this;
			}
			if (!Matched && !EqualsValue(Value, matchValue))
			{
				return this;
			}
			Matched = Done = true;
			action();
			return this;
		}

		public SwitchActionResult<TValue> Case(Func<TValue, bool> matching)
		{
			if (Done)
			{
				return this;
			}
			if (!Matched && !matching(Value))
			{
				return this;
			}
			Matched = true;
			return this;
		}

		public SwitchActionResult<TValue> Case(TValue matchValue)
		{
			if (Done)
			{
				return this;
			}
			if (!Matched && !EqualsValue(Value, matchValue))
			{
				return this;
			}
			Matched = true;
			return this;
		}

		/// <summary>
		/// Null equals only null; otherwise the value's own Equals decides.
		/// </summary>
		private static bool EqualsValue(TValue value1, TValue value2)
		{
			if (value1 == null)
			{
				return value2 == null;
			}
			return value1.Equals(value2);
		}

		public void Default(Action<TValue> action)
		{
			if (Done)
			{
				return;
			}
			Done = true;
			action(Value);
		}
		public void Default(Action action)
		{
			Default(_ => action());
		}

		/// <summary>
		/// Ends the chain by throwing Data.Exceptions.NotSupported when no action has run; a
		/// matched label without an action does not count.
		/// </summary>
		public void Exception()
		{
			Exception($"Value = {Value}");
		}

		public void Exception(string msg)
		{
			if (Done)
			{
				return;
			}
			throw Data.Exceptions.NotSupported(msg);
		}
	}
}
