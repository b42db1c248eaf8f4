using System.Runtime.Serialization;

namespace GalleVio.RemoteSupportFunc
{
    // Data contracts of the central server that this tree only passes through (no member is read or set here).
    [DataContract] public class GetValidRemoteSupportInfoArgs { }
    [DataContract] public class RemoteSupportApprovalArgs { }
    [DataContract] public class RemoteSupportStopArgs { }
    [DataContract] public class SendConfirmationArgs { }
    [DataContract] public class SendIdPassArgs { }
}
