using System;
using System.Collections.Generic;
using GalleVio.AzureDb.Plugin;

namespace Ralvero.VALVARIO.AlarmAnalyzerPlugin
{
    /// <summary>One alarm (number and text) of one machine: its counts per period, its totals and its latest occurrence.</summary>
    public class AlarmSummary
    {
        /// <summary>Interval → period (from, to) → number of alarms that started in it.</summary>
        public Dictionary<AggregateInterval, Dictionary<(DateTime from, DateTime to), int>> OccuredCounts { get; set; }

        public AlarmAggregateData AggregateData { get; set; }

        /// <summary>The occurrence that started last.</summary>
        public IAlarm RecentAlarm { get; set; }
    }
}
