using System;
using System.Runtime.Serialization;
using Ralvero.VALVARIO.KMLib;

namespace GalleVio.SqlServerModel
{
    /// <summary>搬送ロボット連携設定: one transfer robot (arm) and the settings of its link to machines, as ini text.</summary>
    [DataContract]
    public class TransferLinkInfo
    {
        [DataMember] public string Id { get; set; } = Guid.NewGuid().ToString();
        /// <summary>設定名</summary>
        [DataMember] public string InfoName { get; set; } = "";
        /// <summary>搬送ロボットの設備ID</summary>
        [DataMember] public string TransferRobotId { get; set; } = "";
        /// <summary>連携設定 (the viewer's link settings as ini text)</summary>
        [DataMember] public string Config { get; set; } = "";
    }

    /// <summary>搬送ロボットの状態 (what the robot's logger last sent)</summary>
    [DataContract]
    public class TransferRobotArmStateInfo
    {
        /// <summary>搬送ロボットの設備ID</summary>
        [DataMember] public string McId { get; set; } = "";
        [DataMember] public DateTime UpdateDate { get; set; }
        [DataMember] public TransferRobotArmStateDetail Detail { get; set; } = new TransferRobotArmStateDetail();
    }

    /// <summary>搬送ロボットとロボットアームの状態</summary>
    [DataContract]
    public class TransferRobotArmStateDetail
    {
        [DataMember] public TransferRobotState TransferRobotState { get; set; } = new TransferRobotState();
        [DataMember] public RobotArmState RobotArmState { get; set; } = new RobotArmState();
    }

    /// <summary>搬送ロボット(台車)の状態</summary>
    [DataContract]
    public class TransferRobotState
    {
        /// <summary>サーバー接続中か</summary>
        [DataMember] public bool IsOnline { get; set; }
        /// <summary>状態</summary>
        [DataMember] public OperationType OperationType { get; set; }
        /// <summary>現在のステーション</summary>
        [DataMember] public int CurrentStationNo { get; set; }
    }

    /// <summary>ロボットアームの状態</summary>
    [DataContract]
    public class RobotArmState
    {
        /// <summary>サーバー接続中か</summary>
        [DataMember] public bool IsOnline { get; set; }
        /// <summary>実行PG名</summary>
        [DataMember] public string ExecPrgName { get; set; } = "";
        /// <summary>PG実行中か</summary>
        [DataMember] public bool IsPegExec { get; set; }
    }
}
