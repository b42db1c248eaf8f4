/*
 * Plain data holder for one scheduled work entry: its date, work type, part number, process name,
 * machine name and work content.
 */
using System;
using Ralvero.Common.Data;

namespace Ralvero.VALVARIO.OperationForecastPlugin.Schedules
{
    class WorkScheduleInfo
    {
        public DateTime ScheduleDate { get; set; }

        public WorkType WorkType { get; set; }

        public string PartsNum { get; set; }

        public string ProcessName { get; set; }

        public string McName { get; set; }

        public string WorkContent { get; set; }
    }
}
