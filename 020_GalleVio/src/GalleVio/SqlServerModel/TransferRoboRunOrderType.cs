namespace GalleVio.SqlServerModel
{
    using Ralvero.Common.Data;

    /// <summary>搬送ロボ実行命令種別</summary>
    public enum TransferRoboRunOrderType
    {
        /// <summary>動作中止(無命令)</summary>
        [KeyValue("Name", 9)]
        StopOrder = 0,
        /// <summary>動作命令(指定命令実施)</summary>
        [KeyValue("Name", 10)]
        SpecifiedOrder,
    }
}
