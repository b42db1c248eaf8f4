using System.Runtime.Serialization;

namespace GalleVio.KaizenApps
{
    // Data contracts of the central server that this tree only passes through (no member is read or set here).
    [DataContract] public class GetAllWorkTimesArgs { }
    [DataContract] public class GetReasonTimeArgs { }
    [DataContract] public class GetSubProcessTimesArgs { }
    [DataContract] public class GetToolPotentialTimeArgs { }
    [DataContract] public class GetToolProcessTimesArgs { }
    [DataContract] public class KaizenAlarmInfo { }
    [DataContract] public class PotentialData { }
    [DataContract] public class Search2BPotentialArgs { }
}
