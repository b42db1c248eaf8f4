/*
 * Request contracts for transfer-robot link settings and robot arm states. Link settings are
 * searched by robot ids, stored as whole infos and deleted by info ids; states are searched by
 * machine id and stored as reported. Every list starts empty, not null.
 */
using System.Collections.Generic;
using System.Runtime.Serialization;
using GalleVio.SqlServerModel;

namespace GalleVio.ServiceArgses
{
    /// <summary>搬送ロボット連携設定の検索 (the settings of these transfer robots)</summary>
    [DataContract]
    public class SearchTransferLinkInfoArgs
    {
        [DataMember] public List<string> TransferRobotIds { get; set; } = new List<string>();
    }

    /// <summary>搬送ロボット連携設定の登録 (new ids are added, known ids replaced)</summary>
    [DataContract]
    public class UpdateTransferLinkInfoArgs
    {
        [DataMember] public List<TransferLinkInfo> Infos { get; set; } = new List<TransferLinkInfo>();
    }

    /// <summary>搬送ロボット連携設定の削除</summary>
    [DataContract]
    public class DeleteTransferLinkInfoArgs
    {
        /// <summary>
        /// These are the ids of the link infos themselves, not the robot ids used by the search.
        /// </summary>
        [DataMember] public List<string> InfoIds { get; set; } = new List<string>();
    }

    /// <summary>搬送ロボットの状態の検索</summary>
    [DataContract]
    public class SearchTransferStateArgs
    {
        /// <summary>
        /// The state search is keyed by machine ids, where the link-setting search uses transfer
        /// robot ids.
        /// </summary>
        [DataMember] public List<string> McIds { get; set; } = new List<string>();
    }

    /// <summary>搬送ロボットの状態の登録 (from the robot's logger)</summary>
    [DataContract]
    public class UpdateTransferStateArgs
    {
        [DataMember] public List<TransferRobotArmStateInfo> States { get; set; } = new List<TransferRobotArmStateInfo>();
    }
}
