namespace GalleVio.SqlServerModel
{
    using Ralvero.Common.Data;

    /// <summary>搬送ロボSIO信号種別</summary>
    public enum TransferRobotSioSigType
    {
        /// <summary>イーサ</summary>
        [KeyValue("Name", "Ether")]
        Ether = 0,

        /// <summary>FLAG</summary>
        [KeyValue("Name", "FLAG")]
        Flag = 1,
    }
}
