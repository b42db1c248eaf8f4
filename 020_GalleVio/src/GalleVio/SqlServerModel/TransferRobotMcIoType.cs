namespace GalleVio.SqlServerModel
{
    using Ralvero.Common.Data;

    /// <summary>搬送ロボ/工作機械I/O種別</summary>
    public enum TransferRobotMcIoType
    {
        /// <summary>ロボ</summary>
        [KeyValue("Name", 4)]
        Robot = 0,

        /// <summary>PLC</summary>
        [KeyValue("Name", "PLC")]
        Plc = 1,

        /// <summary>SiO</summary>
        [KeyValue("Name", "SiO")]
        Sio = 2,
    }
}
