/*
 * Provides the main window for spare-part stock. Each button or click hands one step to the seq
 * through Run. When that step returns true, DrawTable rebinds the grid to the seq's TableRows. The
 * selected part is kept by its Id, and column visibility comes from the seq's ClmVisibles.
 * Clicking a row's store or retrieve image starts that stock operation for the row's part. Opening
 * the form first draws the machine selection and then runs a search.
 */
using System;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using Ralvero.Common.Data;
using Ralvero.Common.UI;
using Ralvero.VALVARIO.KMLib.Controls;
using Ralvero.VALVARIO.KMLib.Forms;
using Ralvero.VALVARIO.ViewerPluginBase;

namespace Ralvero.VALVARIO.ManageSpareParts.Forms
{
    /// <summary>
    /// 消耗品・予備品管理: the spare parts of the selected machines' sites in a table; store / retrieve by the row's
    /// buttons, add, edit or view, delete, and the shown columns.
    /// </summary>
    public class ManageSparePartsForm : MdiChildFormBase
    {
        private readonly ManageSparePartsSeq _seq;
        private readonly KmButton btnSelectMc = new KmButton() { Dock = DockStyle.Left, Width = 110 };
        private readonly PrimaryButton btnSearch = new PrimaryButton() { Dock = DockStyle.Left, Width = 100 };
        private readonly KmButton btnAdd = new KmButton() { Dock = DockStyle.Left, Width = 100 };
        private readonly KmButton btnEdit = new KmButton() { Dock = DockStyle.Left, Width = 100 };
        private readonly KmButton btnDelete = new KmButton() { Dock = DockStyle.Left, Width = 100 };
        private readonly KmButton btnColumns = new KmButton() { Dock = DockStyle.Right, Width = 110 };
        private readonly Label lblSelectedMc = new Label() { Dock = DockStyle.Fill, TextAlign = ContentAlignment.MiddleLeft };
        private readonly KmDataGridView dgv = new KmDataGridView() { Dock = DockStyle.Fill };

        public ManageSparePartsForm(ManageSparePartsSeq seq)
        {
            _seq = seq;
            Text = ResStr(1);
            btnSelectMc.Text = ResStr(2);
            btnSearch.Text = ResStr(3);
            btnAdd.Text = ResStr(4);
            btnEdit.Text = ResStr(5);
            btnDelete.Text = ResStr(6);
            btnColumns.Text = ResStr(7);

            // The grid is read-only with single full-row selection. Edits happen in dialogs only,
            // and SelectedId always refers to one part.
            dgv.ReadOnly = true;
            dgv.AllowUserToAddRows = false;
            dgv.RowHeadersVisible = false;
            dgv.MultiSelect = false;
            dgv.SelectionMode = DataGridViewSelectionMode.FullRowSelect;
            // Columns come from the row type's attributes instead of the data source, so each
            // column's Name is its member name.
            dgv.AutoGenerateColumns = false;
            foreach (var info in ExpendablePartsInfoTableColumns.GetInfos())
            {
                dgv.Columns.Add(info.ToColumn(ExpendablePartsInfoTableColumns.Header(info.Member)));
            }
            dgv.CellClick += dgv_CellClick;
            // Row headers (-1) and the first three columns are excluded, so double-clicking those
            // cells does not open the edit dialog.
            dgv.CellDoubleClick += (_, e) => { if (e.RowIndex >= 0 && e.ColumnIndex > 2) Run(() => _seq.EditOrView(SelectedId)); };

            pnlTool.Controls.AddRange(new Control[] { lblSelectedMc, btnColumns, btnDelete, btnEdit, btnAdd, btnSearch, btnSelectMc });
            pnlMain.Controls.Add(dgv);
            ConfigPanelVisible = false;

            // Choosing machines only updates the summary label. It does not search; the search
            // button does that.
            btnSelectMc.Click += (_, _) => { _seq.SelectMc(this); DrawSelectedMc(); };
            btnSearch.Click += (_, _) => Run(() => _seq.Search(true));
            btnAdd.Click += (_, _) => Run(_seq.AddParts);
            // If no row is selected, the lambda returns false without calling the seq, so nothing
            // is redrawn.
            btnEdit.Click += (_, _) => Run(() => SelectedId != null && _seq.EditOrView(SelectedId));
            btnDelete.Click += btnDelete_Click;
            btnColumns.Click += btnColumns_Click;
            // On load, the search is run without its argument, unlike the search button, which
            // passes true.
            Load += (_, _) => { DrawSelectedMc(); Run(() => _seq.Search()); };
            Gui.Init(this);
        }

        public override string MenuId => ViewerPlugin.MenuId;

        /// <summary>
        /// Gives null when no row is selected or the Id cell is not a string.
        /// </summary>
        private string SelectedId => dgv.SelectedRows.Count > 0 ? dgv.SelectedRows[0].Cells[nameof(ExpendablePartsInfoTableColumns.Id)].Value as string : null;

        /// <summary>Runs a step of the seq; when it changed the data, the table is drawn again.</summary>
        private void Run(Func<bool> step)
        {
            try
            {
                // The step's bool result decides whether the grid is rebuilt. Any exception goes
                // to the error box, and the grid stays as it was.
                if (step()) DrawTable();
            }
            catch (Exception x)
            {
                Program.ShowErrMsgBox(x);
            }
        }

        private void DrawSelectedMc()
            => lblSelectedMc.Text = ResStr(8).FormatStr(_seq.SelectedMcs.Count, _seq.SelectedCompanyCount);

        /// <summary>The table from the seq's rows, the selected row kept and the hidden columns hidden.</summary>
        public void DrawTable()
        {
            // The selected Id is read before rebinding, because replacing the DataSource resets
            // the selection.
            var id = SelectedId;
            dgv.DataSource = _seq.TableRows;
            foreach (var info in ExpendablePartsInfoTableColumns.GetInfos())
            {
                // IsInvisible always hides a column, and FixShow always shows it. Any other column
                // is shown unless ClmVisibles says false; for example, a member missing from the
                // dictionary is shown.
                dgv.Columns[info.Member].Visible = info.IsInvisible.Not() && (info.FixShow || _seq.ClmVisibles.ValueOrDefault(info.Member, true));
            }
            foreach (DataGridViewRow row in dgv.Rows)
            {
                row.Selected = (string)row.Cells[nameof(ExpendablePartsInfoTableColumns.Id)].Value == id;
            }
        }

        private void dgv_CellClick(object sender, DataGridViewCellEventArgs e)
        {
            if (e.RowIndex < 0) return;
            var member = dgv.Columns[e.ColumnIndex].Name;
            // Only the two image columns react to a single click. A click on any other cell is
            // ignored.
            if (member != nameof(ExpendablePartsInfoTableColumns.StoringImg) && member != nameof(ExpendablePartsInfoTableColumns.RetrievingImg)) return;
            var id = dgv.Rows[e.RowIndex].Cells[nameof(ExpendablePartsInfoTableColumns.Id)].Value as string;
            // A click on StoringImg passes true (store), and a click on RetrievingImg passes false
            // (retrieve).
            Run(() => _seq.DoStoringOrRetrieving(id, member == nameof(ExpendablePartsInfoTableColumns.StoringImg)));
        }

        private void btnDelete_Click(object sender, EventArgs e)
        {
            var id = SelectedId;
            if (id == null) return;
            // Deletion asks for confirmation first, and Cancel stops it.
            if (MsgBox.Show(ResStr(9), Text, MsgBoxButtons.OkCancel).IsNotOk()) return;
            Run(() => _seq.Delete(id));
        }

        private void btnColumns_Click(object sender, EventArgs e)
        {
            // The currently visible column names are passed as the starting state. The grid is
            // redrawn only when the seq reports a change.
            var shown = dgv.Columns.Cast<DataGridViewColumn>().Where(x => x.Visible).Select(x => x.Name).ToList();
            if (_seq.SelectVisibleColumn(this, shown)) DrawTable();
        }

        private static string ResStr(int no) => ViewerPlugin.ResStr.Get(nameof(ManageSparePartsForm), no);
    }
}
