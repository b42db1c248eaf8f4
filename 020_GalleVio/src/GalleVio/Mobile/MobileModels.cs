/*
 * Data contract for one machine's current state. State is an int, so OperationType values are cast
 * to int when set and back when read.
 */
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
        /// <summary>稼働状態 (the value of Ralvero.VALVARIO.KMLib.OperationType)</summary>
        [DataMember] public int State { get; set; }
    }
}
