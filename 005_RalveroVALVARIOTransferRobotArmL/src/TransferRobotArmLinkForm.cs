using System.Windows.Forms;
using Ralvero.Common.UI;
using Ralvero.VALVARIO.KMLib.Controls;
using Ralvero.VALVARIO.KMLib.Forms;
using Ralvero.VALVARIO.TransferRobotArmLinkPlugin.Ctrls;

namespace Ralvero.VALVARIO.TransferRobotArmLinkPlugin
{
    /// <summary>搬送ロボット連携設定の画面: the list of links, and the edit page of one link in its place.</summary>
    internal class TransferRobotArmLinkForm : MdiChildFormBase
    {
        private readonly NavigationFrame navigationFrame = new NavigationFrame() { Dock = DockStyle.Fill };

        public TransferRobotArmLinkForm(TransferRobotArmLinkSeq seq)
        {
            Seq = seq;
            Text = ViewerPlugin.ResStr.Get(nameof(TransferRobotArmLinkForm), 1);
            ToolPanelVisible = false;
            ConfigPanelVisible = false;
            pnlMain.Controls.Add(navigationFrame);
            ListCtrl = new ConfigListCtrl() { Seq = seq };
            navigationFrame.Navigate(ListCtrl);
            Gui.Init(this);
        }

        public TransferRobotArmLinkSeq Seq { get; }

        public ConfigListCtrl ListCtrl { get; }

        public override string MenuId => ViewerPlugin.MenuId;

        /// <summary>Shows the edit page of the seq's edit.</summary>
        public void ShowEdit() => navigationFrame.Navigate(new ConfigEditCtrl() { Seq = Seq });

        /// <summary>Back to the list (the edit page is closed), redrawn from the seq.</summary>
        public void ShowList()
        {
            while (navigationFrame.CanGoBack) navigationFrame.GoBack();
            ListCtrl.Draw();
        }
    }
}
