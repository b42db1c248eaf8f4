namespace Ralvero.VALVARIO.AlarmAnalyzerPlugin
{
    /// <summary>The values alarms are ranked by (see AlarmAggregateTypeMixIn.GetValue).</summary>
    public enum AlarmAggregateType
    {
        /// <summary>件数増加率 (late half against early half, %)</summary>
        CountIncreaseRate,
        /// <summary>発生件数</summary>
        TotalCount,
        /// <summary>発生時間 (hours)</summary>
        TotalTime,
    }
}
