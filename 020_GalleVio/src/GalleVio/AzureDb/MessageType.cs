/*
 * Lists the history record types and the kinds of aggregation. The numeric values of MessageType
 * index its display names in the string table, so the members must keep their order.
 */
using Ralvero.Common.Data;

namespace GalleVio.AzureDb
{
    /// <summary>履歴データの種類(名前は文字列表の "MessageType" 節の番号)</summary>
    public enum MessageType
    {
        /// <summary>
        /// Values are implicit after NormalMessage = 0, so inserting a member shifts the
        /// string-table entry of every member after it.
        /// </summary>
        NormalMessage = 0,
        ProcessStart,
        ProcessEnd,
        ProcessEndWithLoads,
        ProcessPause,
        ProcessStop,
        ProcessStopEnd,
        ProcessRecord,
        AfterProcessEnd,
        Alarm,
        AlarmHistory,
        AiAlarm,
        AiAbnormalDetection,
        AiDefect,
        Aggregate,
        KakouSyuukei,
        ChangeOpState,
        OnOffLine,
        McActiveMessage,
        InStop,
        Okuri,
        ChipChange,
        ConsumableChange,
        ConsumableReplacement,
        ConsumableReset,
        CraneInspection,
        CuttingChipsChange,
        CuttingResult,
        LatestCuttingCondition,
        Hob,
        LatestHobCuttingCondition,
        GearHobbingConditionSetCode,
        HeadMachineProcessStart,
        HeadMachineProcessStop,
        McIndicator,
        McIndicatorData,
        IndicatorHistory,
        NcWeldMessage,
        NcWeldingSetCode,
        Photo,
        PhotoBe,
        ProductVolumeChange,
        ReloadToolInfo,
        ToolMakerGetToolInfo,
        ToolSetCode,
        ToolTabletConnectRecord,
    }

    public static class MessageTypeMixIn
    {
        /// <summary>表示名(文字列表にないときは列挙名)</summary>
        public static string Name(this MessageType type)
        {
            // Uses (int)type directly, with no offset: NormalMessage reads entry 0 and ProcessEnd
            // reads entry 2. A missing or empty entry falls back to the member name, such as
            // "ProcessEnd".
            var name = PipeApp.ResStr.Get(nameof(MessageType), (int)type);
            return string.IsNullOrEmpty(name) ? type.ToString() : name;
        }
    }

    /// <summary>集計の種類</summary>
    public enum AggregateType
    {
        Daily = 0,
        Weekly,
        EveryWeek,
        Monthly,
        MonthOnly,
        Shift,
        Fraction15Min,
        TotalCount,
        TotalTime,
        CountIncreaseRate,
        工程別,
    }
}
