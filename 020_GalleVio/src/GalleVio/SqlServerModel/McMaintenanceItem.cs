using System.Runtime.Serialization;

namespace GalleVio.SqlServerModel
{
    /// <summary>設備の保守項目</summary>
    [DataContract]
    public class McMaintenanceItem
    {
        /// <summary>保守項目ID</summary>
        [DataMember] public string Id { get; set; } = "";
    }
}
