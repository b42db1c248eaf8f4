using System.Drawing;
using System.Windows.Forms;
using GalleVio.SqlServerModel;
using Ralvero.Common.Data;
using Ralvero.Common.UI;
using Ralvero.VALVARIO.HighSpeedSamplingPlugin.Edit;
using Ralvero.VALVARIO.HighSpeedSamplingPlugin.Menu;
using Ralvero.VALVARIO.KMLib;
using Ralvero.VALVARIO.KMLib.Controls;
using Ralvero.VALVARIO.KMLib.Forms;

namespace Ralvero.VALVARIO.HighSpeedSamplingPlugin
{
    /// <summary>
    /// Switches a setting's measurement on or off. Switching on turns off, once the user agrees,
    /// the machine's other enabled settings of the same main program; OK leaves the switched
    /// setting in <see cref="EditItem"/>.
    /// </summary>
    internal class EnabledSwitchForm : KmDialogBase
    {
        private readonly Label lblName = new Label { Dock = DockStyle.Top, Height = 32, TextAlign = ContentAlignment.MiddleLeft, Padding = new Padding(8, 0, 0, 0) };
        private readonly BoolBox boolIsEnabled = new BoolBox { Dock = DockStyle.Top, Height = 36 };

        public EnabledSwitchForm()
        {
            Gui.Init(this);
            pnlMain.Controls.Add(boolIsEnabled);
            pnlMain.Controls.Add(lblName);
            AddOkCancelButtons(CanOk);
            boolIsEnabled.FalseText = ResStr(1);
            boolIsEnabled.TrueText = ResStr(2);
            Text = ResStr(3);
            ClientSize = new Size(360, 120);
        }

        /// <summary>The setting as it is stored.</summary>
        public HighSpeedSamplingSetting ItemSrc { get; set; }

        public EditSeq Seq { get; set; }

        /// <summary>The setting's machine.</summary>
        public MachineInfo McInfo { get; set; }

        /// <summary>The switched setting (a copy of <see cref="ItemSrc"/>).</summary>
        public HighSpeedSamplingSetting EditItem { get; private set; }

        protected override void OnLoad(System.EventArgs e)
        {
            base.OnLoad(e);
            EditItem = ItemSrc.CloneAndCast();
            lblName.Text = ItemSrc.SettingName;
            boolIsEnabled.Value = ItemSrc.Detail.IsEnabled;
        }

        private bool CanOk()
        {
            EditItem.Detail.IsEnabled = boolIsEnabled.Value;
            EditItem.IsEnabled = boolIsEnabled.Value;
            var (isOk, disableList) = MenuSeq.CheckOtherMeasSetting(HighSpeedSamplingSetting.FromDetail(EditItem.Detail, McInfo), Seq.DbSettings);
            if (isOk)
                return true;
            // The others are turned off only when the user agrees; otherwise the dialog stays.
            if (MsgBox.Show(ResStr(4), ResStr(5), MsgBoxButtons.YesNo).IsNotOk())
                return false;
            Seq.DisableMeasConfig(disableList);
            return true;
        }

        static string ResStr(int no) => ViewerPlugin.ResStr.Get(nameof(EnabledSwitchForm), no);
    }
}
