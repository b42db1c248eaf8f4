using System.Runtime.Serialization;

namespace GalleVio.AzureDb.SearchConditions
{
    // Data contracts of the central server that this tree only passes through (no member is read or set here).
    [DataContract] public class AnonymousCuttingConditionSearchCondition { }
    [DataContract] public class CuttingChipsChangeSearchCondition { }
    [DataContract] public class CycleTimeAnalysisSearchCondition { }
    [DataContract] public class McIndicatorDataSearchCondition { }
    [DataContract] public class MeasStartEndSearchCondition { }
    [DataContract] public class ProcessRecordSearchCondition { }
    [DataContract] public class ProductionVolumeSearchCondition { }
    [DataContract] public class StandardCuttingConditionSearchArgs { }
    [DataContract] public class ToolingListSearchCondition { }
    [DataContract] public class UserOperationSearchCondition { }
    [DataContract] public class WeldingConditionSearchCondition { }
}
