/*
 * Extension helpers on long for absolute value, sign, parity and casts to other numeric types.
 */
using System;

namespace Ralvero.Common.Data
{
    public static class LongMixIn
    {
        public static long Abs(this long value)
        {
            // Math.Abs throws OverflowException for long.MinValue.
            return Math.Abs(value);
        }

        public static double ToDbl(this long value)
        {
            return (value);
        }

        public static float ToFloat(this long value)
        {
            return (value);
        }

        public static int ToInt(this long value)
        {
            // In an unchecked context the narrowing keeps the low 32 bits, e.g. 4294967297 becomes
            // 1.
            return (int)(value);
        }

        public static short ToShort(this long value)
        {
            return (short)(value);
        }

        public static bool IsEven(this long value)
        {
            return value % 2 == 0;
        }

        public static bool IsOdd(this long value)
        {
            return !IsEven(value);
        }

        /// <summary>lֈڂB</summary>
        public static int Sign(this long value)
        {
            return Math.Sign(value);
        }
    }
}
