using Ralvero.VALVARIO.KMLib.Controls;

namespace Ralvero.VALVARIO.TransferRobotArmLinkPlugin.Ctrls
{
    /// <summary>
    /// Page of the transfer-robot link window: the plug-in's sequence and, while a link is edited, its edit
    /// sequence.
    /// </summary>
    internal class NavigationBase : KmNavigationPage
    {
        public TransferRobotArmLinkSeq Seq { get; set; }

        public EditSeq EditSeq => Seq?.EditSeq;
    }
}
