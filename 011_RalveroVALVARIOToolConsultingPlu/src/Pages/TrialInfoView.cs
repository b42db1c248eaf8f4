/*
 * Shows one trial's state, comment and attached file names in a two-column grid. The trial comes
 * from the item, or from the proposal history when one is passed to Init, which makes the view
 * read-only. Init lays out eight fixed rows with spanned label cells and then calls Draw, which
 * fills in the values. Double-clicking a cell either edits a clone of the trial in a page form and
 * sends the result to the server, or shows the comment or opens the files. WriteExcel exports the
 * grid as drawn.
 */
#region

using System;
using System.Drawing;
using System.Windows.Forms;

using Ralvero.Common.Data;
using Ralvero.Common.UI;

using Ralvero.VALVARIO.KMLib;
using Ralvero.VALVARIO.KMLib.Controls;
using Ralvero.VALVARIO.KMLib.ToolConsultings;
using Ralvero.VALVARIO.ViewerPluginBase;

using OfficeOpenXml;

using static Ralvero.VALVARIO.ToolConsultingPlugin.ViewerPlugin;

#endregion

namespace Ralvero.VALVARIO.ToolConsultingPlugin.Pages
{
    internal partial class TrialInfoView : UserControl
    {
        private ConsultingSeq Seq { get; set; }
        private ToolConsultingItemInfo Item { get; set; }
        private ToolConsultingProposalHistory History { get; set; }

        public TrialInfoView()
        {
            InitializeComponent();
            // In design mode the constructor stops here, so the grid and the localized texts are
            // left at their designer values.
            if (Program.IsDesignMode) {
                return;
            }

            // 初期化

            grid.Init(Gui.VeryDarkBackColor);
            btnNextProposal.Text = ResStr(5);
            label1.Text = ResStr(6);
        }

        /// <summary>
        /// Call this before Draw, because Draw reads Seq, Item and History and writes into the
        /// cells that this method spans.
        /// </summary>
        public void Init(ConsultingSeq seq, ToolConsultingItemInfo item, ToolConsultingProposalHistory history = null)
        {
            Seq = seq;
            Item = item;
            History = history;

            // Row layout is state in rows 0-1, comment in rows 2-5 and files in rows 6-7, matching
            // the ranges that grid_CellDoubleClick tests.
            grid.ColumnCount = 2;
            grid.RowCount = 8;
            grid.InitHeaderColumn(grid.Columns[0]);
            grid.Columns[0].Width = 70;
            grid.Columns[1].AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill;

            grid[0, 0].Value = ResStr(1);
            grid[0, 0].SetSpan(1, 2);
            grid[1, 0].SetSpan(1, 2, ContentAlignment.MiddleLeft);

            // Row 2 gets double height so a wrapped comment has room before the span is measured.
            grid.Rows[2].Height = grid.DefaultRowHeight * 2;
            grid[0, 2].Value = ResStr(2);
            grid[0, 2].SetSpan(1, 4);
            grid[1, 2].Style.WrapMode = DataGridViewTriState.True;
            grid[1, 2].SetSpan(1, 4, ContentAlignment.MiddleLeft);

            grid[0, 6].Value = ResStr(3);
            grid[0, 6].SetSpan(1, 2);
            grid[1, 6].Style.WrapMode = DataGridViewTriState.True;
            grid[1, 6].SetSpan(1, 2, ContentAlignment.MiddleLeft);

            // Heights are recalculated after the spans and wrap modes are set, since both change
            // how much each row needs.
            grid.ResizeAutoHeight();

            Draw();
        }

        public void Draw()
        {
            // The next-proposal button appears only for the maker, on a committed trial that is
            // not a history entry.
            btnNextProposal.Visible = !IsHistory && Trial.State == ToolConsultingTrialState.Commit && Seq.IsMaker;

            grid[1, 0].Value = Trial.State.Name();
            grid[1, 0].Style.SetColors(Trial.State.BackColor());
            grid[1, 2].Value = Trial.Comment;
            // File names are joined with newlines, which the wrapping cell set up in Init shows
            // one per line.
            grid[1, 6].Value = Trial.Files.JoinStr("\n", x => x.Name);

            Refresh();
        }

        private ToolConsultingTrialInfo Trial {
            get { return !IsHistory ? Item.Trial : History.Trial; }
        }

        private void btnNextProposal_Click(object sender, EventArgs e)
        {
            Seq.UpdateInfoToServerForNextProposal(Item);
            Seq.DrawForm();
            MsgBox.Show(string.Format(ResStr(4), ProposalInfoView.CompleteButtonText));
        }

        private void grid_CellDoubleClick(object sender, DataGridViewCellEventArgs e)
        {
            // When the edit form is allowed, it takes over the whole double-click and the
            // show/open branches below are skipped. A closed trial also opens the proposal tool
            // registration form.
            if (ShowSinglePageForm(trial => new TrialPage(trial))) {
                if (Trial.State == ToolConsultingTrialState.Closed) {
                    new RegistProposalToolForm(Seq, Item.Proposal).ShowDialogAndDispose();
                }
                return;
            }
            // A double-click on column 1, row 4 falls inside the comment span (rows 2-5), so the
            // comment is shown in a message box.
            if (e.ColumnIndex == 1 && (2 <= e.RowIndex && e.RowIndex <= 5)) {
                MsgBox.Show(grid[e].Value.ToString());
            }
            if (e.ColumnIndex == 1 && (6 <= e.RowIndex && e.RowIndex <= 7)) {
                Seq.OpenFile(Trial.Files);
            }
        }

        private bool IsHistory {
            get { return History != null; }
        }

        private bool ShowSinglePageForm(Func<ToolConsultingTrialInfo, PageBase> pageCreater)
        {
            // Editing is refused for history views, for the maker and for completed consultations.
            if (IsHistory) {
                return false;
            }
            if (Seq.IsMaker) {
                return false;
            }
            if (Seq.Info.Completed) {
                return false;
            }

            // The page edits a clone, so the live trial changes only through CopyFrom if control
            // passes IfNotOkThenCancel.
            var other = Trial.CloneAndCast<ToolConsultingTrialInfo>();
            new SinglePageForm(Seq, pageCreater(other))
                .ShowDialogAndDispose(this)
                .IfNotOkThenCancel();

            Trial.CopyFrom(other);

            Seq.UpdateInfoToServerForTrial(Item);
            Seq.DrawForm();

            return true;
        }

        public void WriteExcel(ExcelWorksheet sheet, ref int offsetRow, ref int offsetCol)
        {
            new DataGridViewToExcel {
                OffsetRow = offsetRow,
                OffsetCol = offsetCol,
                CellBackColorSupport = true,
                CellForeColorSupport = true,
                CellLineSupport = true,
                ColumnAutoFitSupport = true,
            }.Write(grid, sheet, null);
        }

        private static string ResStr(int no)
        {
            // Texts are looked up under the "TrialInfoView" key with the given number.
            return ViewerPlugin.ResStr.Get("TrialInfoView", no);
        }
    }
}
