using System.Collections.Generic;
using System.Runtime.Serialization;

namespace GalleVio.AzureDb
{
    /// <summary>クレーン点検の検索条件</summary>
    [DataContract]
    public class CraneInspectionSearchCondition
    {
        [DataMember] public List<string> SelectedMcIdList { get; set; } = new List<string>();
    }
}
