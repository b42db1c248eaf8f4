/*
 * Waits for a given span. Spans of 15 ms or more use Thread.Sleep; shorter spans spin on a
 * Stopwatch until the time has passed. TimeSpanMixIn exposes this wait and two arithmetic helpers
 * as extensions.
 */
using System;
using System.Diagnostics;
using System.Threading;

namespace Ralvero.Common.Data
{
    public static class TimeSpanEx
    {
        /// <summary>Waits the span; a span under 15 ms is waited out exactly (Thread.Sleep is coarser).</summary>
        public static void Sleep(TimeSpan span)
        {
            // A zero or negative span returns at once.
            if (span <= TimeSpan.Zero) { return; }
            if (span.TotalMilliseconds >= 15)
            {
                Thread.Sleep(span);
                return;
            }
            var sw = Stopwatch.StartNew();
            // Yield hands the processor to other threads while spinning.
            while (sw.Elapsed < span) { Thread.Yield(); }
        }
    }

    public static class TimeSpanMixIn
    {
        public static void Sleep(this TimeSpan span) => TimeSpanEx.Sleep(span);

        public static TimeSpan Abs(this TimeSpan span) => span.Duration();

        /// <summary>
        /// Truncates to whole ticks: one second times 1.5 gives 15,000,000 ticks.
        /// </summary>
        public static TimeSpan Mul(this TimeSpan span, double value) => TimeSpan.FromTicks((long)(span.Ticks * value));
    }
}
