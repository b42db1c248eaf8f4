using System.Runtime.Serialization;

namespace Ralvero.Valvario.KMS.ToolUniteds
{
    // A data contract of the central server that this tree only passes through.
    [DataContract] public class GetToolSpecListArgs { }
}

namespace Ralvero.Valvario.KMS.LinqToSql
{
    // A data contract of the central server that this tree only passes through.
    [DataContract] public class AiMultiAutoLearning { }
}
