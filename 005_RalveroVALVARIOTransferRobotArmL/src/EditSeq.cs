using System.Collections.Generic;
using System.Linq;
using GalleVio.SqlServerModel;
using Ralvero.VALVARIO.KMLib;

namespace Ralvero.VALVARIO.TransferRobotArmLinkPlugin
{
    /// <summary>The edit of one link: a copy of its settings, its transfer robot and the machines it links.</summary>
    public class EditSeq
    {
        public EditSeq(TransferLinkInfo info, TransferLinkInfoConfig config, bool isNew, MachineInfo transferRobot, List<MachineInfo> linkMachineryList)
        {
            Info = info;
            EditLinkInfo = (TransferLinkInfoConfig)config.Clone();
            IsNew = isNew;
            TransferRobot = transferRobot;
            LinkMachineryList = linkMachineryList;
            // Every linked machine has its own settings, so that the editor can bind each one.
            foreach (var mc in linkMachineryList.Where(x => EditLinkInfo.McConfigs.ContainsKey(x.McId) == false))
            {
                EditLinkInfo.McConfigs.Add(mc.McId, new McLinkConfig());
            }
        }

        /// <summary>The record that is edited (a new one when IsNew).</summary>
        public TransferLinkInfo Info { get; }

        /// <summary>The settings as edited.</summary>
        public TransferLinkInfoConfig EditLinkInfo { get; }

        public bool IsNew { get; }

        public MachineInfo TransferRobot { get; }

        /// <summary>連携する設備</summary>
        public List<MachineInfo> LinkMachineryList { get; }
    }
}
