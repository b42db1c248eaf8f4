using System.Runtime.Serialization;

namespace GalleVio.KaizenApps.Graph2Bs
{
    // Data contracts of the central server that this tree only passes through (no member is read or set here).
    [DataContract] public class PauseReasonTimes { }
    [DataContract] public class PauseToolTimes { }
    [DataContract] public class SubProcessTimes { }
    [DataContract] public class ToolingProcessTimes { }
    [DataContract] public class WorkerWorkTimes { }
}
