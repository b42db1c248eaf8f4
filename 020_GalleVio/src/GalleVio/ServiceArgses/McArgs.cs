/*
 * Argument data contracts that name the machines a server operation applies to, some as a list of
 * ids and some as a single id. Lists and strings start empty only in objects built in code.
 * DataContractSerializer creates instances without running initializers or constructors, so a
 * deserialized object holds whatever the message carried.
 */
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace GalleVio.ServiceArgses
{
    // Arguments of the central server's operations whose machine ids the client logs with each call.
    [DataContract] public class SearchAbnormalChipFragArgs { [DataMember] public List<string> McIds { get; set; } = new List<string>(); }
    [DataContract]
    public class SearchHighSpeedSamplingSettingArgs
    {
        /// <summary>
        /// Declaring the one-argument constructor removes the implicit parameterless one, so this
        /// keeps new SearchHighSpeedSamplingSettingArgs() available, with McIds left empty.
        /// </summary>
        public SearchHighSpeedSamplingSettingArgs()
        {
        }

        public SearchHighSpeedSamplingSettingArgs(string mcId)
        {
            // Runs after the property initializer, so the list already exists; a null mcId is
            // added as a null element.
            McIds.Add(mcId);
        }

        [DataMember] public List<string> McIds { get; set; } = new List<string>();
    }
    [DataContract] public class GetToolWearConfigArgs { [DataMember] public List<string> McIds { get; set; } = new List<string>(); }
    [DataContract] public class GetNotificationSettingsArgs { [DataMember] public List<string> McIds { get; set; } = new List<string>(); }
    [DataContract] public class GetImageAiAlarmConfigArgs { [DataMember] public List<string> McIds { get; set; } = new List<string>(); }
    [DataContract] public class GetChipDetectionConfigArgs { [DataMember] public List<string> McIds { get; set; } = new List<string>(); }
    /// <summary>
    /// This list is named McIdList, not McIds like its neighbours.
    /// </summary>
    [DataContract] public class McInitialDateSettingArgs { [DataMember] public List<string> McIdList { get; set; } = new List<string>(); }
    [DataContract] public class VerifyLoggerArgs { [DataMember] public string McId { get; set; } = ""; }
    [DataContract] public class SearchDeviceInstallAppListArgs { [DataMember] public string McId { get; set; } = ""; }
    [DataContract] public class GetCutResultTrendInfosArgs { [DataMember] public string McId { get; set; } = ""; }
    [DataContract] public class SearchToolConfigChangeInfoArgs { [DataMember] public string TargetMcId { get; set; } = ""; }
    [DataContract] public class GetTransferRobotScheduleInfosArgs { [DataMember] public string TransferRobotId { get; set; } = ""; }
}
