/*
 * Declares data contracts with no members, for types the server's operations take or return, so
 * callers can name and pass them. None has a DataMember, so a serialized instance carries no
 * values.
 */
using System.Runtime.Serialization;

namespace GalleVio
{
    // Data contracts of the central server that this tree only passes through (no member is read or set here).
    [DataContract] public class AccessLevelSetInfo { }
    [DataContract] public class BaseWorkIdDb { }
    [DataContract] public class BbsInfo { }
    [DataContract] public class BeginEditingEdgeDeviceMngResult { }
    [DataContract] public class BeginEditingProductionPlanResult { }
    [DataContract] public class CuttingToolCatalogInfo { }
    [DataContract] public class DbResult { }
    [DataContract] public class DeleteProcessType { }
    /// <summary>
    /// Inside namespace GalleVio, the name DriveInfo resolves to this class before a type imported
    /// by a using directive, such as System.IO.DriveInfo.
    /// </summary>
    [DataContract] public class DriveInfo { }
    [DataContract] public class DriverInfo { }
    [DataContract] public class DuplicateDeleteCondition { }
    [DataContract] public class EdgeDeviceDeleteArgs { }
    [DataContract] public class EventHubInfo { }
    [DataContract] public class GetMcLiteArgs { }
    [DataContract] public class GetOperationTimesArgs { }
    [DataContract] public class GetProcessTrendsArgs { }
    [DataContract] public class HumanDetectTermsAgreementInfo { }
    [DataContract] public class KomMicsOption { }
    [DataContract] public class MachineInfoLite { }
    [DataContract] public class MachineryShareInfo { }
    [DataContract] public class MailNotificationSendData { }
    [DataContract] public class MailUnsubscribeConfig { }
    [DataContract] public class McReaitimeState { }
    [DataContract] public class McTypeInfo { }
    [DataContract] public class OperationTimes { }
    /// <summary>
    /// Unlike PipeProcessInfo, this key declares no members, so it holds no part number, process or
    /// program.
    /// </summary>
    [DataContract] public class PipeProcessInfoKey { }
    [DataContract] public class PowerMeterInfo { }
    [DataContract] public class ProcessTrend { }
    [DataContract] public class RemoteBatchId { }
    [DataContract] public class RemoteBatchState { }
    [DataContract] public class RemoteSessionId { }
    [DataContract] public class ReportSendInfo { }
    [DataContract] public class ReportSendInfoKey { }
    [DataContract] public class RingSensorInfo { }
    [DataContract] public class RunningTimeFromStopInfo { }
    [DataContract] public class ServerConfigForEditing { }
    [DataContract] public class SoftEnabledInfo { }
    [DataContract] public class ToolManageLockInfo { }
    [DataContract] public class UsageInfo { }
    [DataContract] public class WeldingCoefficient { }
    /// <summary>
    /// Key types such as this one and ReportSendInfoKey do not override Equals, so two instances
    /// are equal only when they are the same reference.
    /// </summary>
    [DataContract] public class WeldingCoefficientKey { }
    [DataContract] public class WindowsUpdateLoginInfo { }
}
