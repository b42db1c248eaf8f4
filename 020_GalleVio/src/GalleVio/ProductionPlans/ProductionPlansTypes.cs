using System.Runtime.Serialization;

namespace GalleVio.ProductionPlans
{
    // Data contracts of the central server that this tree only passes through (no member is read or set here).
    [DataContract] public class ProductionPlanList { }
    [DataContract] public class ProductionPlanSearchConfig { }
}
