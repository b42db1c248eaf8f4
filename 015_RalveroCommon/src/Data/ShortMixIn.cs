/*
 * Extension helpers on short that mirror the int ones: absolute value, sign, parity, casts,
 * TimeSpan construction and repetition. The Times overloads lead into the Func<short, TResult>
 * form, which loops over int indexes and hands each one to the callback narrowed back to short.
 */
using System;
using System.Collections.Generic;
using System.Linq;

namespace Ralvero.Common.Data
{
    public static class ShortMixIn
    {
        public static short Abs(this short value)
        {
            // Math.Abs throws OverflowException for short.MinValue.
            return Math.Abs(value);
        }

        public static double ToDbl(this short value)
        {
            return (value);
        }

        public static float ToFloat(this short value)
        {
            return (value);
        }

        public static int ToInt(this short value)
        {
            return (value);
        }

        public static bool IsEven(this short value)
        {
            return value % 2 == 0;
        }

        public static bool IsOdd(this short value)
        {
            return !IsEven(value);
        }

        /// <summary>b𐔒lɕϊ</summary>
        /// <param name="value">Ώ</param>
        public static TimeSpan Sec(this short value)
        {
            return TimeSpan.FromSeconds(value);
        }

        /// <summary>𐔒lɕϊ</summary>
        /// <param name="value">Ώ</param>
        public static TimeSpan Minute(this short value)
        {
            return TimeSpan.FromMinutes(value);
        }

        /// <summary>ԂɕϊB</summary>
        /// <param name="value">Ώ</param>
        public static TimeSpan Hour(this short value)
        {
            return TimeSpan.FromHours(value);
        }

        /// <summary>~bɕϊ</summary>
        /// <param name="value">Ώ</param>
        public static TimeSpan MSec(this short value)
        {
            return TimeSpan.FromMilliseconds(value);
        }

        /// <summary>ɕϊB</summary>
        /// <param name="value">Ώ</param>
        public static TimeSpan Day(this short value)
        {
            return TimeSpan.FromDays(value);
        }

        /// <summary>TԂɕϊ</summary>
        /// <param name="value">Ώ</param>
        public static TimeSpan Week(this short value)
        {
            // The multiplication is done in int, so 5000 weeks give 35000 days even though 35000
            // does not fit in short.
            return TimeSpan.FromDays(value.ToInt() * 7);
        }

        /// <summary>Nɕϊ</summary>
        /// <param name="value">Ώ</param>
        public static TimeSpan Year(this short value)
        {
            // Years are fixed 365-day spans with no leap-year handling.
            return TimeSpan.FromDays(value.ToInt() * 365);
        }

        /// <summary>lֈڂB</summary>
        public static int Sign(this short value)
        {
            return Math.Sign(value);
        }

        /// <summary>𐔂̉^]sB</summary>
        /// <param name="value">񐔂ȊOl͂ӖȂB</param>
        public static List<short> Times(this short value)
        {
            // A negative count gives an empty list; otherwise the list runs from 0 to value - 1,
            // each index converted back to short.
            if(value < 0)
            {
                return new List<short>();
            }

            return Enumerable.Range(0, value).ToList(x => x.ToShort());
        }

        /// <summary>w񐔂AIɏsB</summary>
        /// <param name="value">񐔂ȊOl͂ӖȂB</param>
        public static void Times(this short value, Action action)
        {
            // The lambda returns nothing, so it binds to the Action<short> overload.
            value.Times(_ => action());
        }

        /// <summary>w񐔂AIɏsB</summary>
        /// <param name="value">񐔂ȊOl͂ӖȂB</param>
        /// <param name="action">̃p[^ɁAfll񐔖ڂ̌Ăяێ</param>
        public static void Times(this short value, Action<short> action)
        {
            // Returning true lets the collecting overload run the action, and its result list is
            // discarded.
            value.Times(i => { action(i); return true; });
        }

        /// <summary>w񐔂AIɏsB</summary>
        /// <param name="value">񐔂ȊOl͂ӖȂB</param>
        /// <returns>𐔕KvǉB</returns>
        public static List<TResult> Times<TResult>(this short value, Func<TResult> func)
        {
            return value.Times(_ => func());
        }

        /// <summary>w񐔂AIɏsB</summary>
        /// <param name="value">񐔂ȊOl͂ӖȂB</param>
        /// <param name="func">̃p[^ɁAfll񐔖ڂ̌Ăяێ</param>
        /// <returns>𐔕KvǉB</returns>
        public static List<TResult> Times<TResult>(this short value, Func<short, TResult> func)
        {
            var ret = new List<TResult>();

            if(value < 0)
            {
                return ret;
            }

            // Indexes stay below value, which is at most short.MaxValue, so ToShort never changes
            // them.
            foreach(int i in Enumerable.Range(0, value))
            {
                ret.Add(func(i.ToShort()));
            }

            return ret;
        }
    }
}
