namespace GalleVio.McAccidentStatus2
{
    using Ralvero.Common.Data;

    /// <summary>操作種別</summary>
    public enum McAccident2OperationType
    {
        /// <summary>指定無</summary>
        [KeyValue("Name", "")]
        None = 0,
        /// <summary>生産中止</summary>
        [KeyValue("Name", 1)]
        ProductionDown,
        /// <summary>生産可能</summary>
        [KeyValue("Name", 2)]
        ProductionAvailable,
        /// <summary>生産低下</summary>
        [KeyValue("Name", 3)]
        ProductionDecline,
        /// <summary>計画保全</summary>
        [KeyValue("Name", 4)]
        PlannedMaintenance,
        /// <summary>検査依頼</summary>
        [KeyValue("Name", 5)]
        InspectionRequest,
        /// <summary>パトロール不備</summary>
        [KeyValue("Name", 6)]
        PatrolIssue,
    }
}
