/*
 * Inclusive range tests and clamping for numbers and IComparable values; Hsv relies on ToBetween,
 * ToOver and ToUnder.
 */
using System;

namespace Ralvero.Common.Data
{
    public static class IComparableMixIn
    {
        /// <summary>
        /// Both bounds are inclusive: 5.IsBetween(1, 5) is true.
        /// </summary>
        public static bool IsBetween(this int value, int minValue, int maxValue)
            => value >= minValue && value <= maxValue;

        public static bool IsBetween(this float value, float minValue, float maxValue)
            => value >= minValue && value <= maxValue;

        public static bool IsBetween(this double value, double minValue, double maxValue)
            => value >= minValue && value <= maxValue;

        public static bool IsBetween<T>(this T value, T minValue, T maxValue)
            where T : IComparable
        {
            // Nulls make the test false; for value types these checks are never true.
            if (value == null || minValue == null || maxValue == null)
            {
                return false;
            }

            return value.CompareTo(minValue) >= 0
                && value.CompareTo(maxValue) <= 0;
        }

        public static int ToBetween(this int value, int minValue, int maxValue)
        {
            // The upper bound is applied first, so when minValue exceeds maxValue the result is
            // minValue: 5.ToBetween(10, 0) becomes 0, then 10.
            if (value > maxValue)
            {
                value = maxValue;
            }

            if (value < minValue)
            {
                value = minValue;
            }

            return value;
        }

        public static float ToBetween(this float value, float minValue, float maxValue)
        {
            // CompareTo orders NaN below every number, so a NaN value comes back as minValue,
            // unlike IsBetween, where NaN fails both comparisons.
            if (value.CompareTo(maxValue) > 0)
            {
                value = maxValue;
            }

            if (value.CompareTo(minValue) < 0)
            {
                value = minValue;
            }

            return value;
        }

        public static double ToBetween(this double value, double minValue, double maxValue)
        {
            if (value.CompareTo(maxValue) > 0)
            {
                value = maxValue;
            }

            if (value.CompareTo(minValue) < 0)
            {
                value = minValue;
            }

            return value;
        }

        public static T ToBetween<T>(this T value, T? minValue, T? maxValue)
            where T : struct, IComparable
        {
            // A bound without a value is skipped, so passing null for both returns value
            // unchanged.
            if (maxValue.HasValue)
            {
                if (value.CompareTo(maxValue.Value) > 0)
                {
                    value = maxValue.Value;
                }
            }

            if (minValue.HasValue)
            {
                if (value.CompareTo(minValue.Value) < 0)
                {
                    value = minValue.Value;
                }
            }

            return value;
        }

        /// <summary>
        /// Returns the smaller of value and limit; ties keep value.
        /// </summary>
        public static T ToUnder<T>(this T value, T limit)
            where T : struct, IComparable
        {
            if (value.CompareTo(limit) > 0)
            {
                return limit;
            }

            return value;
        }

        /// <summary>
        /// Returns the larger of value and limit.
        /// </summary>
        public static T ToOver<T>(this T value, T limit)
            where T : struct, IComparable
        {
            if (value.CompareTo(limit) < 0)
            {
                return limit;
            }

            return value;
        }
    }
}
