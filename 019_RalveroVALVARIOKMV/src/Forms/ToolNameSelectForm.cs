/*
 * Modal dialog that lists tool names in a one-column grid for editing and, on OK, returns the
 * non-empty names. The static Show builds the form, runs it and reads ToolNames, which only the OK
 * click handler fills, while any other result returns null.
 */
using Ralvero.Common.Data;
using Ralvero.Common.UI;
using Ralvero.VALVARIO.KMLib.Controls;
using System.Collections.Generic;
using System.Windows.Forms;

namespace Ralvero.VALVARIO.KMV.Forms
{
    public partial class ToolNameSelectForm : Form
    {
        public ToolNameSelectForm(List<string> selected)
        {
            InitializeComponent();
            // With a null list the constructor returns right after InitializeComponent, skipping
            // Gui.Init, the font change and the localized captions, so the form keeps its designer
            // texts and an empty grid.
            if (selected == null)
            {
                return;
            }
            Gui.Init(this);
            this.ChangeFont();

            foreach (var item in selected)
            {
                // Each name gets a new row, and its value goes into column 0, the grid's only
                // column.
                var rowIndex = dgvToolName.Rows.Add();
                dgvToolName.Rows[rowIndex].Cells[0].Value = item;
            }

            btnCancel.Text = ResStr(1);
            ToolNameColumn.HeaderText = ResStr(2);
            Text = ResStr(4);
        }

        private List<string> ToolNames { get; set; }

        private static string ResStr(int no)
        {
            return Program.ResStr.Get(nameof(ToolNameSelectForm), no);
        }

        private void btnOk_Click(object sender, System.EventArgs e)
        {
            ToolNames = new List<string>();
            foreach (DataGridViewRow item in dgvToolName.Rows)
            {
                var tName = (string)item.Cells[0].Value;
                // Rows whose cell is null or empty are dropped, so blank rows never reach the
                // caller.
                if (tName.IsNullOrEmpty().Not())
                {
                    ToolNames.Add(tName);
                }
            }
        }

        public static List<string> Show(IWin32Window owner, List<string> selected)
        {
            using (var frm = new ToolNameSelectForm(selected))
            {
                frm.ShowDialog(owner);
                // By the time ShowDialog returns with OK, btnOk's Click handler has already filled
                // ToolNames.
                if (frm.DialogResult != DialogResult.OK)
                {
                    return null;
                }
                return frm.ToolNames;
            }
        }
    }
}
