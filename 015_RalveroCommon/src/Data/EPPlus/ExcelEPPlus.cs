using System;
using System.IO;
using OfficeOpenXml;

namespace Ralvero.Common.Data.EPPlus
{
    /// <summary>
    /// Excel ブックの書き出し (EPPlus): the work fills a workbook, which is then saved to the path.
    /// The workbook starts from the template when one is given (it may be the path itself, to
    /// update a file in place), else as a new book with one sheet.
    /// </summary>
    public static class ExcelEPPlus
    {
        public static bool Write(string path, System.Action<ExcelWorkbook> write) => Write(path, "", true, null, write);

        public static bool Write(string path, string templatePath, System.Action<ExcelWorkbook> write) => Write(path, templatePath, true, null, write);

        /// <param name="overwrite">false fails when the file exists (and is not the template).</param>
        /// <param name="cancel">checked before saving: a cancel leaves the file unwritten.</param>
        public static bool Write(string path, string templatePath, bool overwrite, ICancellationPending cancel, System.Action<ExcelWorkbook> write)
        {
            try
            {
                if (overwrite.Not() && File.Exists(path) && string.Equals(Path.GetFullPath(path), FullPathOrEmpty(templatePath), StringComparison.OrdinalIgnoreCase).Not())
                {
                    throw new IOException("File exists. " + path);
                }

                using (var package = templatePath.IsNullOrEmpty() || File.Exists(templatePath).Not()
                    ? new ExcelPackage()
                    : new ExcelPackage(new MemoryStream(File.ReadAllBytes(templatePath))))
                {
                    if (package.Workbook.Worksheets.Count == 0) { package.Workbook.Worksheets.Add("Sheet1"); }
                    write(package.Workbook);
                    if (cancel != null && cancel.CancellationPending) { return false; }

                    var dir = Path.GetDirectoryName(Path.GetFullPath(path));
                    if (dir.IsNullOrEmpty().Not()) { Directory.CreateDirectory(dir); }
                    File.WriteAllBytes(path, package.GetAsByteArray());
                }
                return true;
            }
            catch (Exception ex)
            {
                if (Err.Common.IsCancel(ex)) { return false; }
                Err.Common.SetErr(ex);
                return false;
            }
        }

        static string FullPathOrEmpty(string path) => path.IsNullOrEmpty() ? "" : Path.GetFullPath(path);
    }
}

namespace Ralvero.Common.Data.EPPlus
{
    using System.Linq;

    public static class EPPlusMixIn
    {
        /// <summary>Fills the cells solid with the colour.</summary>
        public static void SetBackColor(this OfficeOpenXml.Style.ExcelStyle style, System.Drawing.Color color)
        {
            style.Fill.PatternType = OfficeOpenXml.Style.ExcelFillStyle.Solid;
            style.Fill.BackgroundColor.SetColor(color);
        }

        /// <summary>Adds a sheet; an empty name gives "Sheet" and the next number.</summary>
        public static ExcelWorksheet Add(this ExcelWorksheets sheets, string name)
        {
            if (name.IsNullOrEmpty())
            {
                int i = sheets.Count + 1;
                while (sheets.Any(x => x.Name == "Sheet" + i)) { i++; }
                name = "Sheet" + i;
            }
            return sheets.Add(name);
        }

        /// <summary>Writes a formula into the cell (row and col from 1).</summary>
        public static void WriteFormula(this ExcelWorksheet sheet, int row, int col, object formula)
        {
            var f = formula?.ToString() ?? "";
            sheet.Cells[row, col].Formula = f.StartsWith("=") ? f.Substring(1) : f;
        }

        /// <summary>Writes the block of values with its top-left at (row, col).</summary>
        public static void WriteRange(this ExcelWorksheet sheet, int row, int col, object[,] values)
        {
            for (int r = 0; r < values.GetLength(0); r++)
            {
                for (int c = 0; c < values.GetLength(1); c++) { sheet.Cells[row + r, col + c].Value = values[r, c]; }
            }
        }

        /// <summary>Makes the sheet the one shown when the book opens.</summary>
        public static void Activate(this ExcelWorksheet sheet)
        {
            sheet.Workbook.View.ActiveTab = sheet.Index - 1;
            sheet.Select();
        }

        /// <summary>Writes a value into the cell (row and col from 1); a header cell is bold.</summary>
        public static void WriteCell(this ExcelWorksheet sheet, int row, int col, object value, bool isHeader = false)
        {
            var cell = sheet.Cells[row, col];
            cell.Value = value;
            // A date is stored as a number: it needs a date format to show as one.
            if (value is DateTime) { cell.Style.Numberformat.Format = "yyyy/mm/dd hh:mm:ss"; }
            if (isHeader) { cell.Style.Font.Bold = true; }
        }
    }
}
