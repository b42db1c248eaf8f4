namespace GalleVio.SqlServerModel
{
    using Ralvero.Common.Data;

    /// <summary>搬送ロボ信号方向種別</summary>
    public enum TransferRobotSigDirType
    {
        /// <summary>読込み</summary>
        [KeyValue("Name", 5)]
        Read = 0,

        /// <summary>書出し</summary>
        [KeyValue("Name", 6)]
        Write = 1,
    }
}
