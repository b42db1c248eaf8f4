namespace GalleVio.McAccidentStatus2
{
    using Ralvero.Common.Data;

    /// <summary>一時停止理由種別</summary>
    public enum McAccident2PauseReasonType
    {
        /// <summary>指定無</summary>
        [KeyValue("Name", "")]
        None = 0,

        /// <summary>部品待ち</summary>
        [KeyValue("Name", 1)]
        WaitingParts,
        /// <summary>作業者依頼</summary>
        [KeyValue("Name", 2)]
        StaffRequested,
        /// <summary>メーカー依頼</summary>
        [KeyValue("Name", 3)]
        MakerRequested,
        /// <summary>別修理</summary>
        [KeyValue("Name", 4)]
        SeparateRepair,
        /// <summary>入力待ち</summary>
        [KeyValue("Name", 5)]
        WaitingInput,
    }
}
