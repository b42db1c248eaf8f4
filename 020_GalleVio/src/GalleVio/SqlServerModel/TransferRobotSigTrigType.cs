namespace GalleVio.SqlServerModel
{
    using Ralvero.Common.Data;

    /// <summary>搬送ロボトリガーエッジ種別</summary>
    public enum TransferRobotSigTrigType
    {
        /// <summary>立ち上がり</summary>
        [KeyValue("Name", 7)]
        Rising = 0,

        /// <summary>立ち下がり</summary>
        [KeyValue("Name", 8)]
        Falling = 1,
    }
}
