using System.Runtime.Serialization;

namespace GalleVio.Mobile
{
    // Data contracts of the central server that this tree only passes through (no member is read or set here).
    [DataContract] public class AlarmInfo { }
    [DataContract] public class BudgetInformation { }
    [DataContract] public class NotificationSetting { }
    [DataContract] public class PriorNoticeSettingInfo { }
}
