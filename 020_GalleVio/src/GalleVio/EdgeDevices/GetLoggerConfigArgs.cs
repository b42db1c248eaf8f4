using System.Runtime.Serialization;

namespace GalleVio.EdgeDevices
{
    /// <summary>ロガー設定(ini)の取得条件</summary>
    [DataContract]
    public class GetLoggerConfigArgs
    {
        /// <summary>設備ID</summary>
        [DataMember] public string McId { get; set; } = "";
    }
}
