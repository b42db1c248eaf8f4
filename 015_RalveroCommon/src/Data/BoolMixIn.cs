/*
 * Small bool helpers: negation, 1/0 and text forms, and checks that raise an error through
 * Err.Common.ThrowException.
 */
using System;

namespace Ralvero.Common.Data
{
    public static class BoolMixIn
    {
        public static bool Not(this bool value) => !value;

        /// <summary>1 (true) or 0 (false)</summary>
        public static int To01(this bool value) => value ? 1 : 0;

        /// <summary>"ON" / "OFF"</summary>
        public static string ToOnOff(this bool value) => value ? "ON" : "OFF";

        /// <summary>"○" / "×"</summary>
        public static string ToCircleOrCross(this bool value) => value ? "○" : "×";

        /// <summary>false なら例外を投げます</summary>
        public static void IfFalseThenException(this bool value) => value.IfFalseThenException("");

        public static void IfFalseThenException(this bool value, string msg)
        {
            // An empty message is replaced by "Failed.". IfTrueThenException negates its value and
            // comes here, so it gets the same default text.
            if (value.Not()) { Err.Common.ThrowException(msg.IsNullOrEmpty() ? "Failed." : msg); }
        }

        /// <summary>true なら例外を投げます</summary>
        public static void IfTrueThenException(this bool value, string msg = "")
            => value.Not().IfFalseThenException(msg);
    }
}
