using System.Collections.Generic;

namespace Ralvero.VALVARIO.AlarmAnalyzerPlugin
{
    /// <summary>集計間隔 (the periods alarms are counted in)</summary>
    public enum AggregateInterval
    {
        /// <summary>日</summary>
        Daily,
        /// <summary>週間</summary>
        Weekly,
        /// <summary>月間</summary>
        Monthly,
    }

    public static class AggregateIntervalMixIn
    {
        public static List<AggregateInterval> GetAll() => Ralvero.Common.Data.EnumMixIn.GetAll<AggregateInterval>();
    }
}
