/*
 * Shows one transfer link entry's settings and live robot state. Draw looks up the entry's config
 * and the robot's state through Seq, fills the fixed labels, then makes sure there is one child
 * control per machine config and hands each its config. Captions come from the plugin's resource
 * texts at construction. SetSeq should run before Draw when a shared sequence is used, since Draw
 * and every child control read from Seq.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows.Forms;
using Ralvero.Common.Data;
using GalleVio.SqlServerModel;
using static Ralvero.VALVARIO.TransferRobotArmLinkPlugin.ViewerPlugin;

namespace Ralvero.VALVARIO.TransferRobotArmLinkPlugin.Ctrls
{
    public partial class ConfigDetCtrl : UserControl
    {
        /// <summary>
        /// Child controls docked Top inside pnlMcInfo; RefreshMcInfos keeps their count equal to
        /// the current config's McConfigs count.
        /// </summary>
        List<McConfigDetCtrl> McInfoCtrl { get; set; } = new List<McConfigDetCtrl>();
        TransferLinkInfo CurrentInfo { get; set; } = new TransferLinkInfo();
        public TransferLinkInfoConfig CurrentInfoConfig { get; set; }
        TransferRobotArmLinkSeq Seq { get; set; } = new TransferRobotArmLinkSeq();
        public ConfigDetCtrl()
        {
            InitializeComponent();
            // Resource texts replace the designer placeholder captions; numbers 12 to 26 are
            // captions, while 1 to 11 are value texts used in Draw.
            label17.Text = ResStr(12);
            label15.Text = ResStr(13);
            label13.Text = ResStr(14);
            label11.Text = ResStr(15);
            caption3.Text = ResStr(16);
            label9.Text = ResStr(17);
            label7.Text = ResStr(18);
            label5.Text = ResStr(19);
            caption4.Text = ResStr(20);
            label3.Text = ResStr(21);
            label4.Text = ResStr(22);
            label6.Text = ResStr(23);            
            caption2.Text = ResStr(24);
            label2.Text = ResStr(25);
            lbl1.Text = ResStr(26);
        }
        internal void Draw(TransferLinkInfo info)
        {
            CurrentInfo = info;
            // CurrentInfoConfig has to be set before RefreshMcInfos, which sizes the child list
            // from it.
            CurrentInfoConfig = Seq.InfoConfigs[info];
            RefreshMcInfos();
            // When no state matches the robot id, a new default state object becomes the key for
            // the detail lookup.
            TransferRobotArmStateInfo rm = 
                Seq.StateInfos.FirstOrDefault(x => x.McId == info.TransferRobotId)
                ?? new TransferRobotArmStateInfo();
            TransferRobotArmStateDetail det = Seq.StateInfoDetails[rm];
            lblConfigName.Text = info.InfoName;
            lblEnabled.Text = CurrentInfoConfig.IsEnabled ? ResStr(1) : ResStr(2);
            TransferRobotState trobot = det.TransferRobotState;
            lblTransferConnect.Text = trobot.IsOnline ? ResStr(3) : ResStr(4);
            // Offline hides the state rows, so only the connection row remains.
            pnlTransferState.Visible = trobot.IsOnline;
            lblTransferState.Text = trobot.OperationType.GetStr();
            lblCureentStation.Text = trobot.CurrentStationNo.ToString();
            RobotArmState armState = det.RobotArmState;
            lblArmConnect.Text = armState.IsOnline ? ResStr(5) : ResStr(6);
            pnlRobotArmState.Visible = armState.IsOnline;
            lblArmExecPg.Text = armState.ExecPrgName;
            lblArmPgState.Text = armState.IsPegExec ? ResStr(7) : ResStr(8);
            lblErrAddress.Text = string.Join(" , ", CurrentInfoConfig.NotificationAddressList);
            // The label can be cut off with an ellipsis, so the tooltip carries the whole list.
            toolTip.SetToolTip(lblErrAddress,
                string.Join(",", CurrentInfoConfig.NotificationAddressList));
            lblPreMoveTime.Text = ResStr(9).FormatStr(CurrentInfoConfig.PreMovementMinForStop);
            lblStandbyTimeout.Text = ResStr(10).FormatStr(CurrentInfoConfig.StandbyTimeoutMin);
            lblForecastErrTime.Text = ResStr(11).FormatStr(CurrentInfoConfig.OutStopForecastMin);
            var mcInfos = CurrentInfoConfig.McConfigs.ToList();
            // Among Top-docked controls, the one added last sits highest, so reversing keeps the
            // on-screen order equal to config order: with 3 configs, the first control gets the
            // last entry and lands at the bottom.
            mcInfos.Reverse();
            for (int i = 0; i < McInfoCtrl.Count; i++)
            {
                McConfigDetCtrl ctrl = McInfoCtrl[i];
                // ElementAt relies on mcInfos having at least McInfoCtrl.Count items, which
                // RefreshMcInfos guarantees by matching counts; Tag keeps the whole pair for later
                // lookup.
                var kvp = mcInfos.ElementAt(i);
                ctrl.Tag = kvp;
                ctrl.Draw(kvp.Value);

            }            

        }
        void RefreshMcInfos()
        {
            TransferLinkInfoConfig nowCfg = CurrentInfoConfig;
            // An unchanged count reuses and redraws existing controls; a change, say from 2 to 3,
            // disposes both and creates three new ones.
            if (McInfoCtrl.Count == nowCfg.McConfigs.Count) return;
            foreach (McConfigDetCtrl ctrl in McInfoCtrl)
            {
                pnlMcInfo.Controls.Remove(ctrl);
                ctrl.Dispose();
            }
            McInfoCtrl.Clear();
            // With no machine configs, pnlMcInfo is left empty.
            if (nowCfg.McConfigs.Count <= 0) return;
            for (int i = 0; i < nowCfg.McConfigs.Count; i++)
            {
                McConfigDetCtrl ctrl = new McConfigDetCtrl()
                {
                    Dock = DockStyle.Top,
                    Seq = Seq
                    ,AutoSize = true
                    , AutoSizeMode = AutoSizeMode.GrowAndShrink
                };
                pnlMcInfo.Controls.Add(ctrl);
                McInfoCtrl.Add(ctrl);
            }
        }

        public void SetSeq(TransferRobotArmLinkSeq seq)
        {
            // Children created later get Seq when constructed, so only existing ones are updated
            // here.
            Seq = seq;
            foreach (McConfigDetCtrl ctrl in McInfoCtrl) ctrl.Seq = seq;
        }

        private void lblTransferState_Click(object sender, EventArgs e)
        {

        }

        static string ResStr(int no)
        {
            // Reads text number no from the "ConfigDetCtrl" section of the plugin resource table.
            return ViewerPlugin.ResStr.Get("ConfigDetCtrl", no);
        }
    }
}
