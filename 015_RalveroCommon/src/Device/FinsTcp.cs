using System.Collections.Generic;

namespace Ralvero.Common.Device
{
    /// <summary>FINS/TCP の枠: every packet starts with "FINS", then its length and command (big-endian).</summary>
    internal static class FinsTcp
    {
        /// <summary>"FINS" in ASCII</summary>
        public static List<byte> Header => new List<byte> { 0x46, 0x49, 0x4E, 0x53 };
    }

    /// <summary>FINS/TCP のコマンド</summary>
    internal enum FinsCommandCode : uint
    {
        /// <summary>クライアントのノードアドレス送信</summary>
        NodeAddressSend = 0,
        /// <summary>ノードアドレスの応答</summary>
        NodeAddressResponse = 1,
        /// <summary>FINSフレーム送信</summary>
        FrameSend = 2,
        /// <summary>FINSフレーム送信エラー通知</summary>
        FrameSendError = 3,
        /// <summary>接続確定</summary>
        ConnectionConfirmation = 6,
    }
}
