/*
 * Declares empty data contracts for server records that are carried here without being opened.
 * Each class is a named type with no members, so a serialized instance holds no data fields and
 * only its type tells it apart from the others.
 */
using System.Runtime.Serialization;

namespace GalleVio.AzureDb
{
    // Data contracts of the central server that this tree only passes through (no member is read or set here).
    [DataContract] public class AggProcessData { }
    /// <summary>
    /// Any member added to one of these classes must carry [DataMember], as in AzureDbModels, or
    /// the data-contract serializer leaves it out.
    /// </summary>
    [DataContract] public class AiAlarm { }
    [DataContract] public class AppRestart { }
    [DataContract] public class ConsumableChange { }
    [DataContract] public class CuttingChipsChange { }
    [DataContract] public class CuttingCondition2 { }
    [DataContract] public class CycleTimeAnalysisHistoryData { }
    [DataContract] public class KaizenConsiderResult { }
    [DataContract] public class LatestCuttingCondition2 { }
    [DataContract] public class LatestWeldingCondition { }
    [DataContract] public class LoggerTool { }
    [DataContract] public class LoginError { }
    [DataContract] public class McAccident { }
    [DataContract] public class McAccidentDocumentInfo { }
    [DataContract] public class McIndicatorData { }
    [DataContract] public class McInspection { }
    [DataContract] public class Photo { }
    [DataContract] public class PotentialAggregate { }
    [DataContract] public class ProcessInfoKey { }
    [DataContract] public class ProcessRecord { }
    [DataContract] public class ProcessTimeInfo { }
    [DataContract] public class ProductionVolumeForExitBarcode { }
    [DataContract] public class ProductionVolumeForProcessEnd { }
    [DataContract] public class ProductionVolumeForStartBarcode { }
    [DataContract] public class StandardCuttingCondition { }
    [DataContract] public class ToolingList { }
    [DataContract] public class UserOperation { }
    [DataContract] public class ViewerUsageHistoryItem { }
    [DataContract] public class WebApiHistoryItem { }
    [DataContract] public class WelderAbnormalDetData { }
    [DataContract] public class WeldingCondition { }
}
