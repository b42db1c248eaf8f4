/*
 * Data contract naming, by id, the one machine whose remote support is started.
 */
using System.Runtime.Serialization;

namespace GalleVio.RemoteSupportFunc
{
    /// <summary>自社設備のリモートサポート起動</summary>
    [DataContract]
    public class WakeUpRemoteSupportForMyMcArgs
    {
        [DataMember] public string McId { get; set; } = "";
    }
}
