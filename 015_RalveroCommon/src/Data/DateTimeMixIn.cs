/*
 * Turns dates, times of day and time spans into fixed-pattern text, each with a compact form for
 * file names and a separated form for display, and adds month boundaries, tolerance comparison and
 * a point offset.
 */
using System;

namespace Ralvero.Common.Data
{
    /// <summary>
    /// 日時の文字列化。The bool chooses the form for file names (no separators) over the form for
    /// display: ToYYMMDD(true) "20240131", ToYYMMDD(false) "2024/01/31".
    /// </summary>
    public static class DateTimeMixIn
    {
        /// <summary>
        /// In the display forms the "/" and ":" of a format string are the current culture's date
        /// and time separators, not literal characters.
        /// </summary>
        public static string ToYYMMDD(this DateTime d, bool forFileName = false) => d.ToString(forFileName ? "yyyyMMdd" : "yyyy/MM/dd");

        /// <summary>
        /// Gives the same text as ToYYMMDD, a four-digit year included.
        /// </summary>
        public static string ToYYYYMMDD(this DateTime d, bool forFileName = false) => d.ToYYMMDD(forFileName);

        /// <summary>The year, "yyyy".</summary>
        public static string ToYYYY(this DateTime d) => d.ToString("yyyy");

        /// <summary>The month, "MM".</summary>
        public static string ToMM(this DateTime d) => d.ToString("MM");

        public static string ToHHMMSS(this DateTime d, bool forFileName = false) => d.ToString(forFileName ? "HHmmss" : "HH:mm:ss");

        public static string ToHHMMSSFFF(this DateTime d, bool forFileName = false) => d.ToString(forFileName ? "HHmmssfff" : "HH:mm:ss.fff");

        public static string ToYYMMDD_HHMM(this DateTime d, bool forFileName = false) => d.ToString(forFileName ? "yyyyMMdd_HHmm" : "yyyy/MM/dd HH:mm");

        public static string ToYYMMDD_HHMMSS(this DateTime d, bool forFileName = false) => d.ToString(forFileName ? "yyyyMMdd_HHmmss" : "yyyy/MM/dd HH:mm:ss");

        public static string ToYYMMDD_HHMMSSFFF(this DateTime d, bool forFileName = false) => d.ToString(forFileName ? "yyyyMMdd_HHmmssfff" : "yyyy/MM/dd HH:mm:ss.fff");

        /// <summary>
        /// Hours come from TotalHours, so they pass 24 rather than roll into days: 1 day 2:03:04
        /// gives "26:03:04", or "260304" for a file name.
        /// </summary>
        public static string ToHHMMSS(this TimeSpan t, bool forFileName = false)
            => forFileName ? $"{(int)t.TotalHours:00}{t.Minutes:00}{t.Seconds:00}" : $"{(int)t.TotalHours:00}:{t.Minutes:00}:{t.Seconds:00}";

        /// <summary>
        /// Milliseconds are always three digits: 26:03:04 and 5 ms gives "26:03:04.005", or
        /// "260304005" with no dot.
        /// </summary>
        public static string ToHHMMSSFFF(this TimeSpan t, bool forFileName = false)
            => t.ToHHMMSS(forFileName) + (forFileName ? "" : ".") + t.Milliseconds.ToString("000");

        /// <summary>0時からの時間</summary>
        public static TimeSpan ToTimeSpan(this DateTime d) => d.TimeOfDay;

        /// <summary>Whether the two times lie within the tolerance of each other.</summary>
        public static bool NearlyEquals(this DateTime d, DateTime other, TimeSpan tolerance) => (d - other).Duration() <= tolerance;

        /// <summary>
        /// Keeps the Kind but drops the time of day.
        /// </summary>
        public static DateTime ToFirstDayOfMonth(this DateTime d) => new DateTime(d.Year, d.Month, 1, 0, 0, 0, d.Kind);

        /// <summary>
        /// First day, one month on, one day back: any day in February of a leap year gives the 29th
        /// at 00:00, and in a 31-day month the 31st.
        /// </summary>
        public static DateTime ToLastDayOfMonth(this DateTime d) => d.ToFirstDayOfMonth().AddMonths(1).AddDays(-1);
    }
}

namespace Ralvero.Common.Data
{
    public static class PointMixIn
    {
        /// <summary>The point moved by (dx, dy).</summary>
        public static System.Drawing.Point GetOffset(this System.Drawing.Point p, int dx, int dy) => new System.Drawing.Point(p.X + dx, p.Y + dy);
    }
}
