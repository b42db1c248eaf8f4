/*
 * Dialog that hosts the machine info view with its menu in the tool panel, takes its title from
 * the view, sizes itself to 0.9 of the screen on load, and refuses to close until the view reports
 * it is initialized.
 */
using System;
using System.Windows.Forms;
using Ralvero.Common.Data;
using Ralvero.Common.UI;
using Ralvero.VALVARIO.KMLib.Controls;
using Ralvero.VALVARIO.KMLib.Forms;

namespace Ralvero.VALVARIO.KMV.Forms {
    public partial class McInfoViewDialogForm : KmDialogBase {
        public McInfoViewDialogForm() {
            InitializeComponent();
            this.ChangeFont();
            Gui.Init(this);
            ExInfo.UsageHistorySupport = true;
            // Set after InitializeComponent, so it overrides the designer's false.
            view.ForAdmin = true;
            view.SetMenuParent(pnlTool);
            this.Text = view.Text;
            btnClose.Text = ResStr(1); //"||閉じる||"
        }

        static string ResStr(int no) {
            // Keyed by a literal that matches the designer's form Name rather than
            // typeof(...).Name.
            return Program.ResStr.Get("MachineInfoViewDialogForm", no);
        }

        private void MachineInfoViewForm_FormClosing(object sender, FormClosingEventArgs e) {
            // A close already cancelled by another handler is left as it is.
            if(e.Cancel) {
                return;
            }
            if(view.Initialized.Not()) {
                e.Cancel = true;
            }
        }

        private void btnClose_Click(object sender, EventArgs e) {
            this.Close();
        }

        private void view_Load(object sender, EventArgs e) {
        }

        private void MachineInfoViewDialogForm_Load(object sender, EventArgs e) {
            this.MoveAndResizeByScreenRatio(0.9);
        }
    }
}
