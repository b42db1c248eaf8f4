using System.Runtime.Serialization;

namespace GalleVio.Callbacks
{
    // Notifications of the central server (polled with GetCallbackNotifications) that this tree only passes through.
    [DataContract] public class ChipFragAutoTuneStartCallbackNotifyInfo { }
    [DataContract] public class RemoteSwitchPressCallbackNotifyInfo { }
    [DataContract] public class RemoteCameraCaptureCallbackNotifyInfo { }
    [DataContract] public class RemoteCameraCompleteCallbackNotifyInfo { }
    [DataContract] public class ConsumableResetCallbackNotifyInfo { }
    [DataContract] public class TransferRobotControlNotifyInfo { }
    [DataContract] public class TransferRobotUpdateInfo { }
}
