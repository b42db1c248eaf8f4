/*
 * Extension helpers on int for sign and parity checks, widening or narrowing casts, TimeSpan
 * construction, division with a fallback, decimal unit scaling, repetition and inclusive integer
 * ranges. The Times overloads all lead into the Func<int, TResult> form, which does the looping
 * and collects results, and the void forms discard that list.
 */
using System;
using System.Collections.Generic;
using System.Linq;

namespace Ralvero.Common.Data
{
    public static class IntMixIn
    {
        public static int Abs(this int value)
        {
            // Math.Abs throws OverflowException for int.MinValue, whose positive value does not
            // fit in int.
            return Math.Abs(value);
        }

        public static double ToDbl(this int value)
        {
            return (value);
        }

        public static float ToFloat(this int value)
        {
            return (value);
        }

        public static long ToLong(this int value)
        {
            return (value);
        }

        public static short ToShort(this int value)
        {
            // In an unchecked context the narrowing keeps the low 16 bits, e.g. 70000 becomes
            // 4464.
            return (short)(value);
        }

        public static bool IsEven(this int value)
        {
            // -3 % 2 is -1, which is still not 0, so negative values are classified correctly.
            return value % 2 == 0;
        }

        public static bool IsOdd(this int value)
        {
            return !IsEven(value);
        }

        /// <summary>b𐔒lɕϊ</summary>
        /// <param name="value">Ώ</param>
        public static TimeSpan Sec(this int value)
        {
            return TimeSpan.FromSeconds(value);
        }

        /// <summary>𐔒lɕϊ</summary>
        /// <param name="value">Ώ</param>
        public static TimeSpan Minute(this int value)
        {
            return TimeSpan.FromMinutes(value);
        }

        /// <summary>ԂɕϊB</summary>
        /// <param name="value">Ώ</param>
        public static TimeSpan Hour(this int value)
        {
            return TimeSpan.FromHours(value);
        }

        /// <summary>~bɕϊ</summary>
        /// <param name="value">Ώ</param>
        public static TimeSpan MSec(this int value)
        {
            return TimeSpan.FromMilliseconds(value);
        }

        /// <summary>ɕϊB</summary>
        /// <param name="value">Ώ</param>
        public static TimeSpan Day(this int value)
        {
            return TimeSpan.FromDays(value);
        }

        /// <summary>TԂɕϊ</summary>
        /// <param name="value">Ώ</param>
        public static TimeSpan Week(this int value)
        {
            return TimeSpan.FromDays(value * 7);
        }

        /// <summary>Nɕϊ</summary>
        /// <param name="value">Ώ</param>
        public static TimeSpan Year(this int value)
        {
            // Weeks are whole 7-day spans and years fixed 365-day spans, with no calendar or
            // leap-year handling; the multiplication is done in int before FromDays.
            return TimeSpan.FromDays(value * 365);
        }

        /// <summary>[0Z悤Ƀ``Zsēlɕϊ</summary>
        /// <param name="value1">Zl</param>
        /// <param name="value2">Zl</param>
        /// <param name="defaultValue">ȗ̏ꍇftHg 0</param>
        public static int Div(this int value1, int value2, int defaultValue = 0)
        {
            // A zero divisor returns defaultValue instead of throwing; otherwise int division
            // truncates toward zero, so 7.Div(2) is 3 and -7.Div(2) is -3.
            return value2 != 0 ? value1 / value2 : defaultValue;
        }

        public static float Div(this int value1, float value2, float defaultValue = 0)
        {
            // The float and double forms fall back to defaultValue when the divisor is Nearly0,
            // not only when it is exactly zero.
            return !value2.Nearly0() ? value1 / value2 : defaultValue;
        }

        public static double Div(this int value1, double value2, double defaultValue = 0)
        {
            return !value2.Nearly0() ? value1 / value2 : defaultValue;
        }

        public static int Kilo(this int value)
        {
            // Kilo and Mega stay in int, so results past int range wrap in an unchecked context,
            // e.g. 3000.Mega(); Giga and Tera widen to long first, so 3.Giga() gives 3000000000.
            return value * 1000;
        }

        public static int Mega(this int value)
        {
            return value * 1000 * 1000;
        }

        public static long Giga(this int value)
        {
            return value.ToLong() * 1000L * 1000L* 1000L;
        }

        public static long Tera(this int value)
        {
            return value.ToLong() * 1000L * 1000L * 1000L * 1000L;
        }

        public static double Milli(this int value)
        {
            // Milli and Micro return double, e.g. 5.Milli() is 0.005.
            return value * 0.001;
        }

        public static double Micro(this int value)
        {
            return value * 0.001 * 0.001;
        }


        /// <summary>𐔂̉^]sB</summary>
        /// <param name="value">񐔂ȊOl͂ӖȂB</param>
        public static List<int> Times(this int value)
        {
            // A negative count gives an empty list, because Enumerable.Range would throw;
            // otherwise the list runs from 0 to value - 1, e.g. 3 gives 0, 1, 2.
            if(value < 0)
            {
                return new List<int>();
            }

            return Enumerable.Range(0, value).ToList();
        }

        /// <summary>w񐔂AIɏsB</summary>
        /// <param name="value">񐔂ȊOl͂ӖȂB</param>
        public static void Times(this int value, Action action)
        {
            // The lambda returns nothing, so it binds to the Action<int> overload, which then
            // reaches the collecting form.
            value.Times(_ => action());
        }

        /// <summary>w񐔂AIɏsB</summary>
        /// <param name="value">񐔂ȊOl͂ӖȂB</param>
        /// <param name="action">̃p[^ɁAfll񐔖ڂ̌Ăяێ</param>
        public static void Times(this int value, Action<int> action)
        {
            // Returning true only turns the action into a Func<int, bool> so the collecting
            // overload can run it; that list is discarded.
            value.Times(i => { action(i); return true; });
        }

        /// <summary>w񐔂AIɏsB</summary>
        /// <param name="value">񐔂ȊOl͂ӖȂB</param>
        /// <returns>𐔕KvǉB</returns>
        public static List<TResult> Times<TResult>(this int value, Func<TResult> func)
        {
            // The index is ignored, so this reuses the indexed overload and returns one result per
            // call.
            return value.Times(_ => func());
        }

        /// <summary>w񐔂AIɏsB</summary>
        /// <param name="value">񐔂ȊOl͂ӖȂB</param>
        /// <param name="func">̃p[^ɁAfll񐔖ڂ̌Ăяێ</param>
        /// <returns>𐔕KvǉB</returns>
        public static List<TResult> Times<TResult>(this int value, Func<int, TResult> func)
        {
            var ret = new List<TResult>();

            if(value < 0)
            {
                return ret;
            }

            // func is called in index order from 0 to value - 1, with one result per index.
            foreach(int i in Enumerable.Range(0, value))
            {
                ret.Add(func(i));
            }

            return ret;
        }

        /// <summary>w͈͂̐l񋓂܂B</summary>
        public static List<int> To(this int firstValue, int lastValue)
        {
            // Counts either way inclusively: 5.To(2) gives 5, 4, 3, 2 and 2.To(5) gives 2, 3, 4,
            // 5, and equal ends give one element; the count is last - first + 1, so a span too
            // wide for int makes Enumerable.Range throw.
            if(firstValue > lastValue)
            {
                return Enumerable.Range(lastValue, firstValue - lastValue + 1).Reverse().ToList();
            }
            return Enumerable.Range(firstValue, lastValue - firstValue + 1).ToList();
        }

        /// <summary>w͈͂̐l񋓂܂B</summary>
        public static List<int> UpTo(this int firstValue, int lastValue)
        {
            // UpTo and DownTo return an empty list when the ends are in the wrong order instead of
            // reversing direction.
            if(firstValue > lastValue)
            {
                return new List<int>();
            }

            return Enumerable.Range(firstValue, lastValue - firstValue + 1).ToList();
        }

        /// <summary>w͈͂̐l񋓂܂B</summary>
        public static List<int> DownTo(this int firstValue, int lastValue)
        {
            if(firstValue < lastValue)
            {
                return new List<int>();
            }

            return Enumerable.Range(lastValue, firstValue - lastValue + 1).Reverse().ToList();
        }

        /// <summary>lֈڂB</summary>
        public static int Sign(this int value)
        {
            return Math.Sign(value);
        }

        public static TEnum ToEnum<TEnum>(this int value) where TEnum : struct, Enum
        {
            // Goes through the decimal text of value, so the string ToEnum overloads decide how
            // numbers without a matching member are handled.
            return value.ToString().ToEnum<TEnum>();
        }

        public static TEnum ToEnum<TEnum>(this int value, TEnum defaultValue) where TEnum : struct, Enum
        {
            return value.ToString().ToEnum(defaultValue);
        }
    }
}
