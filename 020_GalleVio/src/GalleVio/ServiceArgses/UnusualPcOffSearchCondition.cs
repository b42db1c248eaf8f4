using System.Runtime.Serialization;
using GalleVio.AzureDb.SearchConditions;

namespace GalleVio.ServiceArgses
{
    /// <summary>PCの異常終了の検索条件(履歴エクスポートの条件)</summary>
    [DataContract]
    public class UnusualPcOffSearchCondition : IHistoryExportCondition
    {
    }
}
