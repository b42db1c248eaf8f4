using Ralvero.VALVARIO.KMLib;

namespace Ralvero.VALVARIO.TransferRobotArmLinkPlugin
{
    internal static class OperationTypeMixIn
    {
        /// <summary>The state's name as the viewer's string table gives it.</summary>
        public static string GetStr(this OperationType type) => type.Name();
    }
}
