using System.Collections.Generic;
using System.Runtime.Serialization;
using Ralvero.VALVARIO.KMLib;

namespace GalleVio.ServiceArgses
{
    /// <summary>Which software asks whether it must be updated, and its version.</summary>
    [DataContract]
    public class GetSoftUpdateNeedArgs
    {
        [DataMember] public SoftType Type { get; set; }
        [DataMember] public string Version { get; set; } = "";
    }

    /// <summary>Whether a newer version is published, which, and its files (server paths).</summary>
    [DataContract]
    public class GetSoftUpdateNeedResult
    {
        [DataMember] public bool Needs { get; set; }
        [DataMember] public string Version { get; set; } = "";
        [DataMember] public List<string> FilePaths { get; set; } = new List<string>();
    }
}
