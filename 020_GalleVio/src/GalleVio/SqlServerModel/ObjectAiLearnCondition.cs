using System.Runtime.Serialization;

namespace GalleVio.SqlServerModel
{
    // A data contract of the central server that this tree only passes through.
    [DataContract] public class ObjectAiLearnCondition { }
}
