using System.Runtime.Serialization;

namespace GalleVio.StandardCuttingConditions
{
    // Data contracts of the central server that this tree only passes through (no member is read or set here).
    [DataContract] public class BeginEditingStandardCCResult { }
    [DataContract] public class StandardCuttingConditionList { }
}
