using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace GalleVio.Mobile
{
    /// <summary>設備の状態詳細</summary>
    [DataContract]
    public class McStateDetail
    {
        [DataMember] public string McId { get; set; } = "";
        [DataMember] public DateTime StartDate { get; set; }
        [DataMember] public string PartsNum { get; set; } = "";
        [DataMember] public string ProcessName { get; set; } = "";
        [DataMember] public string MainProgramNo { get; set; } = "";
    }
}
