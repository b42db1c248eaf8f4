using System.Runtime.Serialization;

namespace GalleVio.ServerConfigs
{
    // Data contracts of the central server that this tree only passes through (no member is read or set here).
    [DataContract] public class AiAbnormalityTrendConfig { }
    [DataContract] public class AiAutoRecreateConfig { }
    [DataContract] public class RemoteDesktopConfig { }
}
