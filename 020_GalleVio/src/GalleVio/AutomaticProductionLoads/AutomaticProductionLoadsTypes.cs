using System.Runtime.Serialization;

namespace GalleVio.AutomaticProductionLoads
{
    // Data contracts of the central server that this tree only passes through (no member is read or set here).
    [DataContract] public class GetProducedQuantityArgs { }
    [DataContract] public class ScheduleDataList { }
}
