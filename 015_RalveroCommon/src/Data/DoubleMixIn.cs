/*
 * Numeric helpers for double, float and decimal: rounding that sends halves away from zero,
 * integer conversion through that rounding, near-zero and near-equal tests with fixed absolute
 * tolerances, a median, division with a fallback, NaN-aware formatting and conversion to TimeSpan.
 */
using System;

namespace Ralvero.Common.Data
{
    public static class DoubleMixIn
    {
        /// <summary>中央値 (the mean of the two middle values when the count is even; NaN when there is none)</summary>
        public static double Median(this System.Collections.Generic.IList<double> values)
        {
            if (values.Count == 0) { return double.NaN; }
            // The sort works on a copy, so the caller's list keeps its order.
            var sorted = System.Linq.Enumerable.ToList(System.Linq.Enumerable.OrderBy(values, x => x));
            var mid = sorted.Count / 2;
            // An odd count takes the middle: {3,1,2} sorts to 1,2,3, mid 1, result 2; an even
            // count averages the two middles: 1,2,3,4 gives (2+3)/2 = 2.5.
            return sorted.Count % 2 == 1 ? sorted[mid] : (sorted[mid - 1] + sorted[mid]) / 2;
        }

        /// <summary>四捨五入 (整数に)</summary>
        public static double Round(this double value) => Math.Round(value, MidpointRounding.AwayFromZero);

        /// <summary>
        /// The float is widened to double for Math.Round and narrowed back; halves go away from
        /// zero, so 2.5 gives 3 and -2.5 gives -3, where Math.Round's default would give 2 and -2.
        /// </summary>
        public static float Round(this float value) => (float)Math.Round(value, MidpointRounding.AwayFromZero);

        public static double Round(this double value, int digits) => Math.Round(value, digits, MidpointRounding.AwayFromZero);

        public static float Round(this float value, int digits) => (float)Math.Round(value, digits, MidpointRounding.AwayFromZero);

        public static decimal Round(this decimal value, int digits) => Math.Round(value, digits, MidpointRounding.AwayFromZero);

        /// <summary>四捨五入した整数</summary>
        public static int ToInt(this double value) => (int)Math.Round(value, MidpointRounding.AwayFromZero);

        public static int ToInt(this float value) => (int)Math.Round(value, MidpointRounding.AwayFromZero);

        public static int ToInt(this decimal value) => (int)Math.Round(value, MidpointRounding.AwayFromZero);

        public static float ToFloat(this double value) => (float)value;

        public static double ToDbl(this float value) => value;

        public static double ToDbl(this decimal value) => (double)value;

        public static decimal ToDecimal(this double value) => (decimal)value;

        public static double Abs(this double value) => Math.Abs(value);

        public static float Abs(this float value) => Math.Abs(value);

        public static int Sign(this double value) => Math.Sign(value);

        /// <summary>ほぼ 0 か</summary>
        public static bool Nearly0(this double value) => Math.Abs(value) < 1e-9;

        /// <summary>
        /// Floats use the looser bound 1e-6 against 1e-9 for doubles; both are absolute, so the
        /// test does not scale with the size of the values.
        /// </summary>
        public static bool Nearly0(this float value) => Math.Abs(value) < 1e-6f;

        /// <summary>ほぼ等しいか</summary>
        public static bool NearlyEquals(this double value, double other) => (value - other).Nearly0();

        /// <summary>
        /// Equality is judged on the difference, so 1.0000001f and 1f count as equal.
        /// </summary>
        public static bool NearlyEquals(this float value, float other) => (value - other).Nearly0();

        public static bool IsNaN(this double value) => double.IsNaN(value);

        public static bool IsNaN(this float value) => float.IsNaN(value);

        /// <summary>|value - other| &lt;= tolerance.</summary>
        public static bool NearlyEquals(this float value, float other, float tolerance) => Math.Abs(value - other) <= tolerance;

        /// <summary>NaN でも無限大でもない</summary>
        public static bool IsValue(this double value) => double.IsNaN(value).Not() && double.IsInfinity(value).Not();

        /// <summary>
        /// Only an exact zero divisor returns defaultValue: 5.Div(0) gives 0, 5.Div(0, -1) gives
        /// -1, and a tiny nonzero divisor still divides.
        /// </summary>
        public static double Div(this double value1, double value2, double defaultValue = 0) => value2 == 0 ? defaultValue : value1 / value2;

        public static TimeSpan Sec(this double value) => TimeSpan.FromSeconds(value);

        public static TimeSpan Sec(this float value) => TimeSpan.FromSeconds(value);

        /// <summary>The value in the format, or nanText when it is NaN.</summary>
        public static string ToString(this double value, string format, string nanText)
            => double.IsNaN(value) ? nanText : value.ToString(format, System.Globalization.CultureInfo.CurrentCulture);

        /// <summary>
        /// Formats with the current culture, so the decimal mark follows the machine's settings.
        /// </summary>
        public static string ToString(this float value, string format, string nanText)
            => float.IsNaN(value) ? nanText : value.ToString(format, System.Globalization.CultureInfo.CurrentCulture);

        public static TimeSpan MSec(this double value) => TimeSpan.FromMilliseconds(value);
    }
}
