/*
 * Pairs a machined part number with its part name.
 */
using System.Runtime.Serialization;

namespace GalleVio.SqlServerModel
{
    /// <summary>加工された品番(品番と品名)</summary>
    [DataContract]
    public class PartsNums
    {
        [DataMember] public string PartsNum { get; set; } = "";
        [DataMember] public string PartsName { get; set; } = "";
    }
}
