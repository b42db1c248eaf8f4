/*
 * Shows one linked machine's settings as a bold machine name over one multi-line label of values.
 * The machine id comes from Tag, which holds a KeyValuePair of a McConfigs entry. The name is
 * looked up in Seq.Mcs, so Seq should be set before Draw is called.
 */
using System.Collections.Generic;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using Ralvero.Common.Data;
using Ralvero.VALVARIO.KMLib.Controls;

namespace Ralvero.VALVARIO.TransferRobotArmLinkPlugin.Ctrls
{
    /// <summary>設備別設定の表示: one linked machine's settings in the link's detail (its name comes from Tag's key).</summary>
    public class McConfigDetCtrl : UserControl
    {
        private readonly Label lblMcName = new Label() { AutoSize = true, Location = new Point(8, 6) };
        private readonly Label lblValues = new Label() { AutoSize = true, Location = new Point(24, 30) };

        public McConfigDetCtrl()
        {
            lblMcName.Font = new Font(Font, FontStyle.Bold);
            Controls.Add(lblMcName);
            Controls.Add(lblValues);
            Padding = new Padding(0, 0, 0, 6);
            Gui.Init(this);
        }

        public TransferRobotArmLinkSeq Seq { get; set; }

        internal void Draw(McLinkConfig config)
        {
            // If Tag is not such a pair, the id is empty.
            var mcId = Tag is KeyValuePair<string, McLinkConfig> pair ? pair.Key : "";
            // Falls back to the id when Seq is null or the machine is unknown.
            lblMcName.Text = Seq?.Mcs.FirstOrDefault(x => x.McId == mcId)?.Name ?? mcId;
            // An unset -1 number is shown as "-", for example a standby station of -1.
            var lines = new List<string>()
            {
                ResStr(1).FormatStr(NoStr(config.StandbyStationNo)),
                ResStr(2).FormatStr(config.ProcessStopLinkEnabled ? ResStr(3) : ResStr(4)),
            };
            // The stop station and style apply only while stop linking is on.
            if (config.ProcessStopLinkEnabled)
            {
                lines.Add(ResStr(5).FormatStr(NoStr(config.ProcessStopStationNo)));
                lines.Add(ResStr(6).FormatStr(NoStr(config.ProcessStopExecStyleNo)));
            }
            // The label sizes itself, so any number of lines fits.
            lblValues.Text = lines.JoinStr("\n");
        }

        /// <summary>A number, or "-" when it is not set (negative).</summary>
        private static string NoStr(int no) => no < 0 ? "-" : no.ToString();

        private static string ResStr(int no) => ViewerPlugin.ResStr.Get(nameof(McConfigDetCtrl), no);
    }
}
