using System.Runtime.Serialization;

namespace GalleVio.EdgeDevices
{
    // Data contracts of the central server that this tree only passes through (no member is read or set here).
    [DataContract] public class AddLoggerEdgeDeviceArgs { }
    [DataContract] public class GetLoggerConfigResult { }
    [DataContract] public class SearchConfigInfoArgs { }
    [DataContract] public class SetLoggerConfigArgs { }
}
