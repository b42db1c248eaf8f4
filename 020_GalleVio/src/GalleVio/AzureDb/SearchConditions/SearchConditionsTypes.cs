using System.Runtime.Serialization;

namespace GalleVio.AzureDb.SearchConditions
{
    // Data contracts of the central server that this tree only passes through (no member is read or set here).
    [DataContract] public class CycleTimeAnalysisSearchCondition { }
    [DataContract] public class StandardCuttingConditionSearchArgs { }
    [DataContract] public class UserOperationSearchCondition { }
}
