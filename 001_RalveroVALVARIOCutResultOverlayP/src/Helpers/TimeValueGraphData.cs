using System;
using Ralvero.Common.Data;

namespace Ralvero.VALVARIO.CutResultOverlayPlugin.Helpers
{
    /// <summary>One run's value at the time picked on the overlay (a point of the comparison chart).</summary>
    public class TimeValueGraphData
    {
        public TimeValueGraphData(DateTime processBeginDate, double value)
        {
            ProcessBeginDate = processBeginDate;
            Value = value;
        }

        /// <summary>When the run began (it names the run).</summary>
        public DateTime ProcessBeginDate { get; }

        public double Value { get; }

        /// <summary>The run's label on the chart's axis (date and time of its beginning on two lines).</summary>
        public string GetLabelStr() => ProcessBeginDate.ToYYYYMMDD() + "\n" + ProcessBeginDate.ToString("HH:mm:ss");
    }
}
