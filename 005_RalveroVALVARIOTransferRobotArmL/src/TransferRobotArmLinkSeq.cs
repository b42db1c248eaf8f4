using System.Collections.Generic;
using System.Linq;
using System.Windows.Forms;
using GalleVio;
using GalleVio.ServiceArgses;
using GalleVio.SqlServerModel;
using Ralvero.Common.Data;
using Ralvero.Common.UI;
using Ralvero.VALVARIO.KMLib;
using Ralvero.VALVARIO.KMLib.Forms;
using Ralvero.VALVARIO.TransferRobotArmLinkPlugin.Ctrls;
using Ralvero.VALVARIO.ViewerPluginBase;

namespace Ralvero.VALVARIO.TransferRobotArmLinkPlugin
{
    /// <summary>
    /// 搬送ロボット連携: the links of the user's transfer robots to machines, kept on the server, with the robots'
    /// states; adding, editing and deleting a link.
    /// </summary>
    public class TransferRobotArmLinkSeq
    {
        /// <summary>The machines the user can see.</summary>
        public List<MachineInfo> Mcs { get; private set; } = new List<MachineInfo>();

        public List<MachineInfo> TransferRobots => Mcs.Where(x => x.MajorType.IsTransferRobotsArm()).ToList();

        /// <summary>The links of the transfer robots.</summary>
        public List<TransferLinkInfo> Infos { get; private set; } = new List<TransferLinkInfo>();

        /// <summary>Each link's settings (read from its ini text).</summary>
        public Dictionary<TransferLinkInfo, TransferLinkInfoConfig> InfoConfigs { get; private set; } = new Dictionary<TransferLinkInfo, TransferLinkInfoConfig>();

        /// <summary>The robots' last states.</summary>
        public List<TransferRobotArmStateInfo> StateInfos { get; private set; } = new List<TransferRobotArmStateInfo>();

        /// <summary>The detail of a state (an unknown robot's is all offline).</summary>
        public StateDetailTable StateInfoDetails { get; } = new StateDetailTable();

        /// <summary>The edit in progress (null when none).</summary>
        public EditSeq EditSeq { get; private set; }

        internal TransferRobotArmLinkForm Form { get; private set; }

        /// <summary>Reads the links and the states and opens the window.</summary>
        public void Show()
        {
            Skin.Progress(ResStr(1), Refresh);
            Form = new TransferRobotArmLinkForm(this);
            Program.Viewer.AddChildForm(Form);
        }

        public void Refresh()
        {
            Mcs = Program.Viewer.GetMachineInfos(false);
            var robotIds = TransferRobots.Select(x => x.McId).ToList();
            Infos = Program.Viewer.Service.SearchTransferLinkInfo(new SearchTransferLinkInfoArgs() { TransferRobotIds = robotIds });
            InfoConfigs = Infos.ToDictionary(x => x, x => TransferLinkInfoConfig.FromConfigString(x.Config));
            StateInfos = Program.Viewer.Service.SearchTransferState(new SearchTransferStateArgs() { McIds = robotIds });
        }

        /// <summary>Starts a new link: the user picks a transfer robot and the machines it serves (false: cancelled).</summary>
        public bool AddStart(IWin32Window owner)
        {
            if (TransferRobots.Any().Not())
            {
                Program.ThrowException(ResStr(2));
            }
            var robot = SelectMcs(owner, ResStr(3), TransferRobots, false).FirstOrDefault();
            if (robot == null) return false;
            var mcs = SelectMcs(owner, ResStr(4), Mcs.Where(x => x.MajorType.IsMcGroup()).ToList(), true);
            if (mcs.Any().Not()) return false;

            var info = new TransferLinkInfo() { TransferRobotId = robot.McId };
            EditSeq = new EditSeq(info, new TransferLinkInfoConfig(), true, robot, mcs);
            return true;
        }

        /// <summary>Starts editing a link.</summary>
        public void EditStart(TransferLinkInfo info)
        {
            var config = InfoConfigs[info];
            var robot = Mcs.FirstOrDefault(x => x.McId == info.TransferRobotId) ?? new MachineInfo() { McId = info.TransferRobotId, Name = info.TransferRobotId };
            var mcs = config.McConfigs.Keys.Select(id => Mcs.FirstOrDefault(x => x.McId == id) ?? new MachineInfo() { McId = id, Name = id }).ToList();
            EditSeq = new EditSeq(info, config, false, robot, mcs);
        }

        /// <summary>Drops the edit; a new link is not kept and an edited one stays as it was.</summary>
        public void EditCancel(bool isNew)
        {
            // The edit page closes with its edit still there (its controls' last events read it).
            Form?.ShowList();
            EditSeq = null;
        }

        /// <summary>Sends the edited link to the server and shows the list again.</summary>
        public void EditEnd()
        {
            var info = EditSeq.Info;
            info.InfoName = EditSeq.EditLinkInfo.InfoName;
            info.Config = EditSeq.EditLinkInfo.ToConfigString();
            Program.Viewer.Service.UpdateTransferLinkInfo(new UpdateTransferLinkInfoArgs() { Infos = new List<TransferLinkInfo>() { info } });
            Refresh();
            Form?.ShowList();
            EditSeq = null;
        }

        /// <summary>Deletes a link from the server.</summary>
        public void Delete(TransferLinkInfo info)
        {
            Program.Viewer.Service.DeleteTransferLinkInfo(new DeleteTransferLinkInfoArgs() { InfoIds = new List<string>() { info.Id } });
            Refresh();
        }

        private static List<MachineInfo> SelectMcs(IWin32Window owner, string message, List<MachineInfo> mcs, bool multi)
        {
            using (var form = new KmListSelectForm<MachineInfo>() { Message = message, Text = message, MultiSelect = multi, Values = mcs, ValueNameSelector = x => x.Name })
            {
                return form.ShowDialog(owner) == DialogResult.OK ? form.GetSelectedValues() : new List<MachineInfo>();
            }
        }

        private static string ResStr(int no) => ViewerPlugin.ResStr.Get(nameof(TransferRobotArmLinkSeq), no);

        /// <summary>The detail of each robot state.</summary>
        public class StateDetailTable
        {
            public TransferRobotArmStateDetail this[TransferRobotArmStateInfo info] => info?.Detail ?? new TransferRobotArmStateDetail();
        }
    }
}
