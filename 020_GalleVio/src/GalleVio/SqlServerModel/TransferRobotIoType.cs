namespace GalleVio.SqlServerModel
{
    using Ralvero.Common.Data;

    /// <summary>搬送ロボのIO種別</summary>
    public enum TransferRobotIoType
    {
        /// <summary>DO@デジタルアウトプット</summary>
        [KeyValue("Name", "DO")]
        Do = 0,

        /// <summary>GO@ゲージアウトプット</summary>
        [KeyValue("Name", "GO")]
        Go = 1,

        /// <summary>DI@デジタルインプット</summary>
        [KeyValue("Name", "DI")]
        Di = 2,

        /// <summary>GI@ゲージインプット</summary>
        [KeyValue("Name", "GI")]
        Gi = 3,
    }
}
