/*
 * A dialog that hosts the machine-position editing control. The static Show method sets the
 * control's default map type, default zoom and target machine, then shows the dialog. The Load
 * handler then starts the control's deferred initialization.
 */
using Ralvero.Common.UI;
using Ralvero.VALVARIO.KMLib.Controls;
using Ralvero.VALVARIO.KMLib.Forms;
using System;
using System.Windows.Forms;

namespace Ralvero.VALVARIO.KMV.Forms
{
    public partial class McPositionEditForm : KmDialogBase
    {
        public McPositionEditForm()
        {
            InitializeComponent();
            // Captions are replaced with localized resource strings after the designer has run,
            // overriding the designer's placeholder texts.
            Gui.Init(this);
            ControlMixIn.ChangeFont(this);
            btnCancel.Text = ResStr(1);
            Text = ResStr(4);
        }
        public static void Show(IWin32Window owner, KMLib.MachineInfo mcInfo ,double zoom=10, MapType mapType=MapType.Terrain)
        {
            var dlg = new McPositionEditForm();
            // These defaults and the target are assigned before the dialog is shown, so they are
            // already in place when the Load handler calls InitLazily.
            dlg.mcPositionEditConfigCtrl1.DefaultMapType = mapType;
            dlg.mcPositionEditConfigCtrl1.DefaultZoom = zoom;
            dlg.mcPositionEditConfigCtrl1.TargetMc = mcInfo;
            dlg.ShowDialogAndDispose(owner);
        }
        private static string ResStr(int no) => Program.ResStr.Get("McPositionEditForm", no);

        private void McPositionEditForm_Load(object sender, EventArgs e)
        {
            mcPositionEditConfigCtrl1.InitLazily();
        }

        private void btnCancel_Click(object sender, EventArgs e)
        {
            // Closing through this button reports Cancel to the caller.
            DialogResult = DialogResult.Cancel;
            Close();
        }
    }
}
