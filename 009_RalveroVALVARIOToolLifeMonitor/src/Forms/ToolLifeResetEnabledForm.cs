/*
 * A confirmation dialog on KmDialogBase with a message and a time-limit check box, ticked by
 * default, in its main panel. Callers set or read that tick through IsTimeLimitEnabled, and all
 * texts come from this form's section of the plug-in's string table.
 */
using System.Drawing;
using System.Windows.Forms;
using Ralvero.Common.Data;
using Ralvero.VALVARIO.KMLib.Controls;
using Ralvero.VALVARIO.KMLib.Forms;

namespace Ralvero.VALVARIO.ToolLifeMonitor.Forms
{
    /// <summary>工具寿命リセットの有効化: confirms enabling resets, for a few minutes or until turned off.</summary>
    internal class ToolLifeResetEnabledForm : KmDialogBase
    {
        private readonly Label lblMessage = new Label() { Dock = DockStyle.Top, Height = 60 };
        private readonly CheckBox chkTimeLimit = new CheckBox() { Dock = DockStyle.Top, Height = 30, Checked = true };

        public ToolLifeResetEnabledForm()
        {
            Text = ResStr(1);
            lblMessage.Text = ResStr(2);
            // The check box text is string 3 formatted with
            // ToolMonitorSeq.ToolLifeResetEnabledMinutes, so the shown minutes follow that value.
            chkTimeLimit.Text = ResStr(3).FormatStr(ToolMonitorSeq.ToolLifeResetEnabledMinutes);
            // Both controls dock to the top, and the one added last docks first, so the message
            // lands above the check box.
            pnlMain.Controls.Add(chkTimeLimit);
            pnlMain.Controls.Add(lblMessage);
            AddButtons();
            Size = new Size(420, 200);
            Gui.Init(this);
        }

        /// <summary>Resets turn off again by themselves after ToolMonitorSeq.ToolLifeResetEnabledMinutes.</summary>
        public bool IsTimeLimitEnabled
        {
            get => chkTimeLimit.Checked;
            set => chkTimeLimit.Checked = value;
        }

        private static string ResStr(int no) => ViewerPlugin.ResStr.Get(nameof(ToolLifeResetEnabledForm), no);
    }
}
