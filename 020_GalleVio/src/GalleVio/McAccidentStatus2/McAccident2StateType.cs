namespace GalleVio.McAccidentStatus2
{
    using Ralvero.Common.Data;

    /// <summary>状態種別</summary>
    public enum McAccident2StateType
    {
        /// <summary>依頼</summary>
        [KeyValue("Name", 1)]
        Requested = 0,
        /// <summary>復旧作業中</summary>
        [KeyValue("Name", 2)]
        Repairing,
        /// <summary>一時停止</summary>
        [KeyValue("Name", 3)]
        Paused,
        /// <summary>復旧</summary>
        [KeyValue("Name", 4)]
        Repaired,
        /// <summary>完了</summary>
        [KeyValue("Name", 5)]
        Completed,
        /// <summary>却下</summary>
        [KeyValue("Name", 6)]
        Rejected,
    }
}
