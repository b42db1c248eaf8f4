using System.Runtime.Serialization;

namespace GalleVio.ProgramEvaluations
{
    // Data contracts of the central server that this tree only passes through (no member is read or set here).
    [DataContract] public class ProgramEvaluationFeatureConfig { }
}
