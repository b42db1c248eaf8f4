/*
 * Lists the result states of an I/O communication test, with None at 0 before Completed and Error.
 */
namespace GalleVio.TransferRobots
{
    /// <summary>搬送ロボ/工作機械I/O通信試験結果状態</summary>
    public enum TransferRobotMcIoTestResultState
    {
        None = 0,
        /// <summary>完了</summary>
        Completed = 1,
        /// <summary>エラー</summary>
        Error = 2,
    }
}
