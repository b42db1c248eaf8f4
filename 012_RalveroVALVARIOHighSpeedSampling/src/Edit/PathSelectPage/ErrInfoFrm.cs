/*
 * Shows the problems found in a list of measured paths as a modal dialog. The caller fills Errs
 * before the form loads, and the Load handler then runs Draw. Draw chooses the error or warning
 * button set from the path flags and writes each path's messages into the read-only rich text box.
 * Close and Cancel end with DialogResult.Cancel and Continue ends with OK, so the caller goes on
 * only on OK.
 */
using Ralvero.Common.Data;
using Ralvero.Common.UI;
using static Ralvero.VALVARIO.HighSpeedSamplingPlugin.ViewerPlugin;
using Ralvero.VALVARIO.KMLib.Forms;

namespace Ralvero.VALVARIO.HighSpeedSamplingPlugin.Edit.PathSelectPage
{
    using Ralvero.VALVARIO.KMLib.Controls;
    using Ralvero.VALVARIO.KMVL;
    using System.Collections.Generic;
    using System.Drawing;
    using System.Linq;
    using System.Windows.Forms;

    public partial class ErrInfoFrm : KmDialogBase
    {
        /// <summary>
        /// One entry per path; its index plus one is the number shown as that path's heading.
        /// </summary>
        internal List<HighSamplingPathErrs> Errs { get; set; } = new();

        public ErrInfoFrm()
        {
            InitializeComponent();

            // In the designer the constructor stops here, so theming and the resource strings that
            // replace the placeholder texts run only at run time.
            if (Program.IsDesignMode)
            {
                return;
            }
            Gui.Init(this);
            this.ChangeFont();
            this.RefreshTabIndex();

            //文言を更新する。
            this.btnClose.Text = ResStr(3);
            this.lblErrorTitle.Text = ResStr(4);
            this.Text = ResStr(5);
            btnNext.Text = ResStr(6);
            btnCancel.Text = ResStr(7);
            lblWarning.Text = ResStr(8);
        }

        private void btnClose_Click(object sender, System.EventArgs e)
        {
            this.DialogResult = DialogResult.Cancel;
            this.Close();
        }

        private void ErrInfoFrm_Load(object sender, System.EventArgs e)
        {
            Draw();
        }

        private void Draw()
        {
            //テーマ
            this.lblErrorTitle.ForeColor = Color.Black;
            lblWarning.ForeColor = Color.Black;
            txtMsg.ForeColor = Gui.TextColor;


            // With any error the title and Close button show; with only warnings the warning label
            // and Continue/Cancel show; with neither, no label or button group shows.
            bool isErr = Errs.Any(x => x.HasErr);
            // The warning panel and its Continue button show only when no path has an error.
            bool isWaring = !isErr && Errs.Any(x => x.HasWarning && x.HasErr.Not());
            lblErrorTitle.Visible = isErr;
            lblWarning.Visible = isWaring;
            lpErrorButtons.Visible = isErr;
            pnlWarning.Visible = isWaring;

            //エラーの出力
            DrawMessagesForErrors();
        }

        private void DrawMessagesForErrors()
        {
            var msgs = new Dictionary<int, List<string>>();
            for (int i = 0; i < Errs.Count; i++)
            {
                HighSamplingPathErrs x = Errs[i];
                // Paths are numbered from one, and a path with no messages still gets a numbered
                // entry.
                int no = i + 1;
                msgs.Add(no, new List<string>());
                if (x.HasErr)
                {
                    msgs[no].AddRange(x.ErrList);
                }

                if (x.HasWarning)
                {
                    msgs[no].AddRange(x.WarningList);
                }
            }

            Font orgFnt = txtMsg.SelectionFont;
            foreach (var (key, value) in msgs)
            {
                int no = key;
                List<string> msg = value;

                // Each SelectedText write inserts at the caret and moves it past the new text, so
                // the sections append in order, styled by the font set just before.
                txtMsg.SelectionFont = new Font(orgFnt.FontFamily, 16f, FontStyle.Underline | FontStyle.Bold);
                txtMsg.SelectedText = ResStr(1).FormatStr(no);
                txtMsg.SelectionFont = new Font(orgFnt, FontStyle.Regular);
                // A path's errors come before its warnings, each line formatted and tab-ended,
                // joined by newlines.
                txtMsg.SelectedText = msg.Select(x => ResStr(2).FormatStr(x) + "\t").JoinStr("\n");
                txtMsg.SelectedText = "\n";
            }
        }

        private static string ResStr(int no) => ViewerPlugin.ResStr.Get("ErrInfoFrm", no);

        private void btnCancel_Click(object sender, System.EventArgs e)
        {
            this.DialogResult = DialogResult.Cancel;
            Close();
        }

        private void btnNext_Click(object sender, System.EventArgs e)
        {
            this.DialogResult = DialogResult.OK;
            Close();
        }
    }

    internal class HighSamplingPathErrs
    {
        public bool HasErr => ErrList.Any();
        public List<string> ErrList{ get; set; } = new();
        public bool HasWarning => WarningList.Any();
        public List<string> WarningList { get; set; } = new();
    }
}
