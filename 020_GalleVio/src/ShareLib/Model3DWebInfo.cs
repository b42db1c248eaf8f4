using System.Runtime.Serialization;

namespace ShareLib
{
    // A data contract of the central server that this tree only passes through.
    [DataContract] public class Model3DWebInfo { }
}
