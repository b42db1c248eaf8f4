/*
 * Carries a switch over Value whose cases compute a TResult. It uses the same Matched and Done
 * flags as the action form. A label-only Case sets Matched, so the next result-giving Case is
 * taken, and the first case taken stores Result and makes every later Case ignored. Default and
 * Exception end the chain and return the stored Result when a case was taken; otherwise Default
 * computes a result and Exception throws.
 */
using System;

namespace Ralvero.Common
{
    public class SwitchFuncResult<TValue, TResult>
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

        /// <summary>
        /// Holds default(TResult) until a taken case or Default assigns it.
        /// </summary>
        private TResult Result
        {
            get; set;
        }

        internal SwitchFuncResult(SwitchResult<TValue> result)
        {
            Value = result.Value;
            Matched = result.Matched;
        }

        public SwitchFuncResult<TValue, TResult> Case(Func<TValue, bool> matching, Func<TValue, TResult> func)
        {
            if (Done)
            {
                return this;
            }
            // The predicate is skipped once Matched is set, and func runs only for the taken case,
            // so its work happens only when needed.
            if (!Matched && !matching(Value))
            {
                return this;
            }
            Matched = Done = true;
            Result = func(Value);
            return this;
        }

        public SwitchFuncResult<TValue, TResult> Case(Func<TValue, bool> matching, Func<TResult> func)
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
            Result = func();
            return this;
        }

        public SwitchFuncResult<TValue, TResult> Case(TValue matchValue, Func<TValue, TResult> func)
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
            Result = func(Value);
            return this;
        }

        public SwitchFuncResult<TValue, TResult> Case(TValue matchValue, Func<TResult> func)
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
            Result = func();
            return this;
        }

        /// <summary>
        /// Unlike the Func overloads, result is evaluated by the caller before the call, whether or
        /// not this case is taken.
        /// </summary>
        public SwitchFuncResult<TValue, TResult> Case(Func<TValue, bool> matching, TResult result)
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
            Result = result;
            return this;
        }

        public SwitchFuncResult<TValue, TResult> Case(TValue matchValue, TResult result)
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
            Result = result;
            return this;
        }

        public SwitchFuncResult<TValue, TResult> Case(Func<TValue, bool> matching)
        {
            if (Done)
            {
                return this;
            }
            if (!Matched && !matching(Value))
            {
                return this;
            }
            // Label only: marks the match without producing a result, so the next result-giving
            // Case supplies it. If the chain ends here, Default still runs because Done stays
            // false.
            Matched = true;
            return this;
        }

        public SwitchFuncResult<TValue, TResult> Case(TValue matchValue)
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
        /// Same null-aware equality as in SwitchResult: null equals only null.
        /// </summary>
        private static bool EqualsValue(TValue value1, TValue value2)
        {
            if (value1 == null)
            {
                return value2 == null;
            }
            return value1.Equals(value2);
        }

        /// <summary>
        /// All Default overloads end up here. Example: for Value 5, Case(5,
        /// "five").Default("other") returns "five"; for Value 6, Default runs and returns "other".
        /// </summary>
        public TResult Default(Func<TValue, TResult> func)
        {
            if (Done)
            {
                return Result;
            }
            Done = true;
            Result = func(Value);
            return Result;
        }

        public TResult Default(Func<TResult> func)
        {
            return Default(_ => func());
        }

        /// <summary>
        /// The result is evaluated eagerly, as with the value Case overloads.
        /// </summary>
        public TResult Default(TResult result)
        {
            return Default(_ => result);
        }

        /// <summary>
        /// Falls back to default(TResult), such as null or 0.
        /// </summary>
        public TResult Default()
        {
            return Default(_ => default(TResult));
        }

        public TResult Exception()
        {
            return Exception($"Value = {Value}");
        }

        /// <summary>
        /// A chain that only matched labels without producing a result still throws here, since
        /// Done stays false.
        /// </summary>
        public TResult Exception(string msg)
        {
            if (Done)
            {
                return Result;
            }
            throw Data.Exceptions.NotSupported(msg);
        }
    }
}
