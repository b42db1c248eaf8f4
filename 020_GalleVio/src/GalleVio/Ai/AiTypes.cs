using System.Runtime.Serialization;

namespace GalleVio.Ai
{
    // Data contracts of the central server that this tree only passes through (no member is read or set here).
    [DataContract] public class AutoLearningConfig { }
    [DataContract] public class AutoLearningInfo { }
    [DataContract] public class LearningModelInfo { }
    [DataContract] public class LearningResult { }
    [DataContract] public class LearningResultInfo { }
    [DataContract] public class LearningResultKey { }
    [DataContract] public class MultiAutoLearningConfig { }
    [DataContract] public class StartAiLearningArgs { }
}
