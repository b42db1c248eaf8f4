/*
 * Provides the dialog for adding, editing or viewing one spare part. Init copies the part's values
 * into two-column label/control rows and disables every input in View mode. Choosing a PDF only
 * remembers the file. On OK, Commit checks the part name, writes the inputs onto a clone of the
 * part, and passes the clone and any newly chosen PDF to the seq's AddOrEdit. The bool that
 * AddOrEdit returns decides whether the dialog closes.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using GalleVio.AzureDb;
using Ralvero.Common.Data;
using Ralvero.VALVARIO.KMLib;
using Ralvero.VALVARIO.KMLib.Controls;
using Ralvero.VALVARIO.KMLib.Forms;
using Ralvero.Common.UI;

namespace Ralvero.VALVARIO.ManageSpareParts.Forms
{
    /// <summary>What the spare-part dialog is opened for.</summary>
    public enum ExpendablePartsInfoVariableFormMode
    {
        /// <summary>追加</summary>
        Add,
        /// <summary>編集</summary>
        Edit,
        /// <summary>参照 (another user's part: read only)</summary>
        View,
    }

    /// <summary>
    /// 消耗品・予備品の追加・編集・参照: the part's values, its spec PDF and the machines it is kept for; OK sends it
    /// through the seq (which checks that nobody else changed it meanwhile).
    /// </summary>
    public class ExpendablePartsInfoVariableForm : KmDialogBase
    {
        private readonly ManageSparePartsSeq _seq;
        /// <summary>
        /// The table has two columns, so each label added goes in the left cell and its control in
        /// the right cell of the same row.
        /// </summary>
        private readonly TableLayoutPanel table = new TableLayoutPanel() { Dock = DockStyle.Fill, ColumnCount = 2, AutoScroll = true };
        private readonly ComboBox cboFactory = new ComboBox() { DropDownStyle = ComboBoxStyle.DropDownList, Width = 260 };
        private readonly TextBox txtPartsName = new TextBox() { Width = 260 };
        private readonly TextBox txtModelNo = new TextBox() { Width = 260 };
        private readonly TextBox txtMaker = new TextBox() { Width = 260 };
        private readonly TextBox txtStorageLocation = new TextBox() { Width = 260 };
        /// <summary>
        /// DecimalPlaces 2 allows prices such as 12.50. The default Minimum of 0 means negative
        /// prices cannot be entered.
        /// </summary>
        private readonly NumericUpDown numUnitPrice = new NumericUpDown() { Width = 140, Maximum = 999999999, DecimalPlaces = 2 };
        private readonly TextBox txtCurrency = new TextBox() { Width = 60 };
        private readonly NumericUpDown numStock = new NumericUpDown() { Width = 140, Maximum = 99999 };
        private readonly NumericUpDown numMaxStock = new NumericUpDown() { Width = 140, Maximum = 99999 };
        private readonly TextBox txtMail = new TextBox() { Width = 260 };
        private readonly TextBox txtRemarks = new TextBox() { Width = 260, Height = 60, Multiline = true };
        private readonly Button btnSpecPdf = new Button() { Width = 260, TextAlign = ContentAlignment.MiddleLeft };
        private readonly Label lblMcs = new Label() { AutoSize = true, MaximumSize = new Size(260, 0) };
        private ExpendablePartsInfoVariableFormMode _mode;
        private ExpendablePartsInfo _info;
        private FileInfo _specPdfFile;

        public ExpendablePartsInfoVariableForm(ManageSparePartsSeq seq)
        {
            _seq = seq;
            // Each number is a resource number for a label's text. The pairs are listed in the
            // order their rows appear.
            var rows = new (int No, Control Ctl)[]
            {
                (3, cboFactory), (4, txtPartsName), (5, txtModelNo), (6, txtMaker), (7, txtStorageLocation), (8, numUnitPrice),
                (9, txtCurrency), (10, numStock), (11, numMaxStock), (12, txtMail), (13, btnSpecPdf), (14, lblMcs), (15, txtRemarks),
            };
            foreach (var (no, ctl) in rows)
            {
                table.Controls.Add(new Label() { Text = ResStr(no), AutoSize = true, Anchor = AnchorStyles.Left, Margin = new Padding(4, 8, 8, 4) });
                table.Controls.Add(ctl);
            }
            btnSpecPdf.Click += btnSpecPdf_Click;
            pnlMain.Controls.Add(table);
            // Commit runs when OK is pressed. When it returns false, the dialog stays open.
            AddOkCancelButtons(Commit);
            Size = new Size(460, 620);
            Gui.Init(this);
        }

        /// <param name="mcs">The machines shown with the part.</param>
        /// <param name="factories">The factories the part may belong to (null: the part's own).</param>
        public void Init(ExpendablePartsInfoVariableFormMode mode, ExpendablePartsInfo info, List<MachineInfo> mcs, List<string> factories)
        {
            _mode = mode;
            _info = info;
            // The title uses resource 1 for Add, 2 for Edit and 16 for any other mode, which here
            // means View.
            Text = ResStr(mode == ExpendablePartsInfoVariableFormMode.Add ? 1 : mode == ExpendablePartsInfoVariableFormMode.Edit ? 2 : 16);
            cboFactory.Items.Clear();
            // With no factory list, the combo holds only the part's own factory, so that value
            // cannot be changed.
            cboFactory.Items.AddRange((factories ?? new List<string>() { info.Factory }).Cast<object>().ToArray());
            // If a list is given and does not contain the part's factory, the first listed factory
            // is chosen. For example, with [F1, F2] and a part in F3, F1 is selected. If the list
            // is null or contains the factory, the part's own factory is selected.
            cboFactory.SelectedItem = factories?.Contains(info.Factory) == false ? factories.FirstOrDefault() : info.Factory;
            // This fallback selects the first item whenever the selection above did not match any
            // item.
            if (cboFactory.SelectedIndex < 0 && cboFactory.Items.Count > 0) cboFactory.SelectedIndex = 0;
            txtPartsName.Text = info.PartsName;
            txtModelNo.Text = info.ModelNo;
            txtMaker.Text = info.Maker;
            txtStorageLocation.Text = info.StorageLocation;
            // Negative values are clamped to 0, because setting a NumericUpDown's Value below its
            // Minimum (0 here) throws.
            numUnitPrice.Value = (decimal)Math.Max(0, info.UnitPrice);
            txtCurrency.Text = info.CurrencySymbol;
            numStock.Value = Math.Max(0, info.Stock);
            numMaxStock.Value = Math.Max(0, info.MaxStock);
            txtMail.Text = info.WarehouseManagerMailAddress;
            txtRemarks.Text = info.Remarks;
            // Resource 17 is shown when the part has no spec PDF.
            btnSpecPdf.Text = info.SpecPdfFileName.IsNullOrEmpty() ? ResStr(17) : info.SpecPdfFileName;
            lblMcs.Text = mcs.Select(x => x.Name).JoinStr(", ");
            // Another user's part is only shown.
            var readOnly = mode == ExpendablePartsInfoVariableFormMode.View;
            // Every input is disabled in View mode, including the PDF button. Labels are skipped;
            // they stay enabled and do not take input anyway.
            foreach (Control ctl in table.Controls)
            {
                if (ctl is Label) continue;
                ctl.Enabled = readOnly.Not();
            }
        }

        private void btnSpecPdf_Click(object sender, EventArgs e)
        {
            using (var dlg = new OpenFileDialog() { Filter = "PDF (*.pdf)|*.pdf" })
            {
                if (dlg.ShowDialog(this) != DialogResult.OK) return;
                // The file is only remembered and shown by name here. It is sent along with the
                // part in Commit.
                _specPdfFile = new FileInfo(dlg.FileName);
                btnSpecPdf.Text = _specPdfFile.Name;
            }
        }

        /// <summary>OK: a view only closes; an add or edit goes to the server (the dialog stays when it fails).</summary>
        private bool Commit()
        {
            // A view sends nothing, and returning true lets the dialog close.
            if (_mode == ExpendablePartsInfoVariableFormMode.View) return true;
            // An empty or whitespace-only part name shows resource 18's error and keeps the dialog
            // open.
            if (txtPartsName.Text.IsNullOrWhiteSpace())
            {
                ViewerPluginBase.Program.ShowErrMsgBox(ResStr(18));
                return false;
            }
            // The edits are written onto a clone, so the info passed to Init does not change when
            // the save fails.
            var info = _info.Clone<ExpendablePartsInfo>();
            // If no factory string is selected, the factory falls back to the part's current one.
            info.Factory = cboFactory.SelectedItem as string ?? _info.Factory;
            info.PartsName = txtPartsName.Text.Trim();
            info.ModelNo = txtModelNo.Text.Trim();
            info.Maker = txtMaker.Text.Trim();
            info.StorageLocation = txtStorageLocation.Text.Trim();
            info.UnitPrice = (double)numUnitPrice.TypedValue();
            info.CurrencySymbol = txtCurrency.Text.Trim();
            info.Stock = (int)numStock.TypedValue();
            info.MaxStock = (int)numMaxStock.TypedValue();
            info.WarehouseManagerMailAddress = txtMail.Text.Trim();
            // Remarks are kept as typed, without trimming, unlike the single-line fields above.
            info.Remarks = txtRemarks.Text;
            // A newly picked PDF goes up with the part; the server gives it its file id.
            if (_specPdfFile != null)
            {
                // The old file id is cleared so that the part is no longer linked to the previous
                // PDF.
                info.SpecPdfFileId = "";
                info.SpecPdfFileName = _specPdfFile.Name;
            }
            // Whatever AddOrEdit returns is returned as is, so a false result keeps the dialog
            // open with the user's input.
            return _seq.AddOrEdit(info, _specPdfFile);
        }

        /// <summary>
        /// Looks up this form's strings by number under the form's class name.
        /// </summary>
        private static string ResStr(int no) => ViewerPlugin.ResStr.Get(nameof(ExpendablePartsInfoVariableForm), no);
    }
}
