/*
 * Starts a fluent switch on one value. Label-only Case calls update this object's Matched flag and
 * return it. The first Case given an action or a result creates a SwitchActionResult or a
 * SwitchFuncResult that copies Value and Matched, so a label matched earlier makes that case
 * taken. A result-giving Case fixes TResult for the rest of the chain, and an action overload
 * fixes the chain to actions.
 */
using System;

namespace Ralvero.Common
{
	public class SwitchResult<TValue>
	{
		internal TValue Value
		{
			get;
		}

		/// <summary>
		/// Only ever turns from false to true, and only the label-only Case overloads set it.
		/// </summary>
		internal bool Matched
		{
			get; private set;
		} = false;

		internal SwitchResult(TValue value)
		{
			Value = value;
		}

		public SwitchActionResult<TValue> Case(Func<TValue, bool> matching, Action<TValue> action)
		{
			// Each call builds a fresh action result from this object's current state, and the
			// SwitchResult itself is left unchanged.
			return new SwitchActionResult<TValue>(this).Case(matching, action);
		}

		public SwitchActionResult<TValue> Case(TValue matchValue, Action<TValue> action)
		{
			return new SwitchActionResult<TValue>(this).Case(matchValue, action);
		}

		public SwitchActionResult<TValue> Case(Func<TValue, bool> matching, Action action)
		{
			return new SwitchActionResult<TValue>(this).Case(matching, action);
		}

		public SwitchActionResult<TValue> Case(TValue matchValue, Action action)
		{
			return new SwitchActionResult<TValue>(this).Case(matchValue, action);
		}

		public SwitchResult<TValue> Case(Func<TValue, bool> matching)
		{
			// A match already recorded short-circuits, so the predicate is not called.
			if (Matched || matching(Value) == false)
			{
				return this;
			}
			Matched = true;
			return this;
		}

		public SwitchResult<TValue> Case(TValue matchValue)
		{
			if (Matched || !EqualsValue(Value, matchValue))
			{
				return this;
			}
			Matched = true;
			return this;
		}

		/// <summary>
		/// TResult is inferred here from func or result and stays fixed for the rest of the chain.
		/// </summary>
		public SwitchFuncResult<TValue, TResult> Case<TResult>(Func<TValue, bool> matching, Func<TValue, TResult> func)
		{
			return new SwitchFuncResult<TValue, TResult>(this).Case(matching, func);
		}

		public SwitchFuncResult<TValue, TResult> Case<TResult>(TValue matchValue, Func<TValue, TResult> func)
		{
			return new SwitchFuncResult<TValue, TResult>(this).Case(matchValue, func);
		}

		public SwitchFuncResult<TValue, TResult> Case<TResult>(Func<TValue, bool> matching, TResult result)
		{
			return new SwitchFuncResult<TValue, TResult>(this).Case(matching, result);
		}

		public SwitchFuncResult<TValue, TResult> Case<TResult>(TValue matchValue, TResult result)
		{
			return new SwitchFuncResult<TValue, TResult>(this).Case(matchValue, result);
		}

		public SwitchFuncResult<TValue, TResult> Case<TResult>(Func<TValue, bool> matching, Func<TResult> func)
		{
			return new SwitchFuncResult<TValue, TResult>(this).Case(matching, func);
		}

		public SwitchFuncResult<TValue, TResult> Case<TResult>(TValue matchValue, Func<TResult> func)
		{
			return new SwitchFuncResult<TValue, TResult>(this).Case(matchValue, func);
		}

		/// <summary>
		/// Null equals only null; for other values the value's Equals, which may be overridden,
		/// decides.
		/// </summary>
		internal static bool EqualsValue(TValue value1, TValue value2)
		{
			if (value1 == null)
			{
				return value2 == null;
			}
			return value1.Equals(value2);
		}
	}
}
