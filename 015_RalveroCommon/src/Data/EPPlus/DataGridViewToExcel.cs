/*
 * Copies a WinForms grid into an EPPlus worksheet: Write takes the visible columns in screen
 * order, writes an optional bold header row, then each visible row, and finally auto-fits the
 * columns if asked; Decorate applies the colour, border and bold settings cell by cell.
 */
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using OfficeOpenXml;
using OfficeOpenXml.Style;

namespace Ralvero.Common.Data
{
    /// <summary>
    /// 表をシートに写す: the visible columns' headers, then each row's shown values, from
    /// (OffsetRow + 1, OffsetCol + 1), with the cells' colours and thin borders when asked.
    /// </summary>
    public class DataGridViewToExcel
    {
        /// <summary>Rows left free above the table.</summary>
        public int OffsetRow { get; set; }

        /// <summary>Columns left free before the table.</summary>
        public int OffsetCol { get; set; }

        public bool HeaderSupport { get; set; } = true;
        public bool CellBackColorSupport { get; set; }
        public bool CellForeColorSupport { get; set; }
        public bool CellLineSupport { get; set; }
        public bool ColumnAutoFitSupport { get; set; }

        public void Write(DataGridView grid, ExcelWorksheet sheet, ICancellationPending cancel)
        {
            // DisplayIndex gives the order the user sees, which may differ from the order of the
            // Columns collection.
            var cols = grid.Columns.Cast<DataGridViewColumn>().Where(c => c.Visible).OrderBy(c => c.DisplayIndex).ToList();
            // Worksheet cells count from 1, so offsets of 2 rows and 1 column put the first header
            // in B3.
            int row = OffsetRow + 1;
            if (HeaderSupport && grid.ColumnHeadersVisible)
            {
                for (int i = 0; i < cols.Count; i++)
                {
                    var cell = sheet.Cells[row, OffsetCol + 1 + i];
                    cell.Value = cols[i].HeaderText;
                    Decorate(cell, cols[i].HeaderCell.InheritedStyle, true);
                }
                row++;
            }

            foreach (DataGridViewRow r in grid.Rows)
            {
                // Cancelling stops between rows and leaves the rows already written in the sheet.
                if (cancel != null && cancel.CancellationPending) { return; }
                if (r.IsNewRow || r.Visible.Not()) { continue; }
                for (int i = 0; i < cols.Count; i++)
                {
                    // cols[i].Index maps the reordered column back to its cell in this row.
                    var src = r.Cells[cols[i].Index];
                    var cell = sheet.Cells[row, OffsetCol + 1 + i];
                    var value = src.Value;
                    // Numbers, booleans and dates are stored as typed values so the sheet can
                    // compute with them; anything else becomes the text the grid shows, or empty
                    // when there is none.
                    cell.Value = value is bool || value is double || value is int || value is decimal || value is float || value is long || value is System.DateTime
                        ? value
                        : src.FormattedValue?.ToString() ?? "";
                    Decorate(cell, src.InheritedStyle, false);
                }
                row++;
            }

            if (ColumnAutoFitSupport)
            {
                for (int i = 0; i < cols.Count; i++) { sheet.Column(OffsetCol + 1 + i).AutoFit(); }
            }
        }

        void Decorate(ExcelRange cell, DataGridViewCellStyle style, bool header)
        {
            // A transparent or unset back colour leaves the cell unfilled; colours are copied
            // without alpha, so they land fully opaque.
            if (CellBackColorSupport && style.BackColor.IsEmpty.Not() && style.BackColor.A > 0)
            {
                cell.Style.Fill.PatternType = ExcelFillStyle.Solid;
                cell.Style.Fill.BackgroundColor.SetColor(Color.FromArgb(style.BackColor.R, style.BackColor.G, style.BackColor.B));
            }
            if (CellForeColorSupport && style.ForeColor.IsEmpty.Not())
            {
                cell.Style.Font.Color.SetColor(Color.FromArgb(style.ForeColor.R, style.ForeColor.G, style.ForeColor.B));
            }
            if (CellLineSupport)
            {
                cell.Style.Border.Top.Style = cell.Style.Border.Bottom.Style = cell.Style.Border.Left.Style = cell.Style.Border.Right.Style = ExcelBorderStyle.Thin;
            }
            if (header) { cell.Style.Font.Bold = true; }
        }
    }
}
