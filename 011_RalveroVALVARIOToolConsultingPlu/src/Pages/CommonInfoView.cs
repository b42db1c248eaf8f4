/*
 * Shows one consulting sequence's general information as a 4-row, 8-column grid of label/value
 * pairs and can export it to an Excel worksheet. Init must run first: it stores the sequence, lays
 * out the grid, places the labels and calls Draw. Draw then fills the value cells from the
 * sequence's Info.
 */
using Ralvero.Common.Data;
using Ralvero.Common.UI;
using Ralvero.VALVARIO.KMLib.Controls;
using Ralvero.VALVARIO.KMLib.ToolConsultings;
using GalleVio;
using OfficeOpenXml;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;

namespace Ralvero.VALVARIO.ToolConsultingPlugin.Pages
{
    internal partial class CommonInfoView : UserControl
    {
        private ConsultingSeq Seq { get; set; }

        public CommonInfoView()
        {
            InitializeComponent();
        }

        /// <summary>
        /// Draw and WriteExcel read Seq, so this must run before either of them.
        /// </summary>
        public void Init(ConsultingSeq seq)
        {
            this.Seq = seq;
            this.grid.Init(Gui.VeryDarkBackColor);
            grid.ColumnCount = 8;
            grid.RowCount = 4;
            //グリッドの基本設定
            foreach (var i in 4.Times())
            {
                // Even columns 0, 2, 4 and 6 are header-style label cells 100 wide; odd columns
                // hold values 150 wide.
                grid.InitHeaderColumn(grid.Columns[i * 2]);
                grid.Columns[i * 2].Width = 100;
                grid.Columns[i * 2 + 1].Width = 150;
            }
            grid[0, 0].Value = ResStr(1);
            // The span covers columns 1 to 7, so the maker value fills the rest of the row.
            grid[1, 0].SetSpan(width: 7, height: 1, align: ContentAlignment.MiddleLeft);
            grid[0, 1].Value = ResStr(2);
            grid[1, 1].SetSpan(width: 7, height: 1, align: ContentAlignment.MiddleLeft);
            grid[0, 2].Value = ResStr(3);
            grid[2, 2].Value = ResStr(4);
            // Column 3 spanning 5 columns also ends at the last column, 7.
            grid[3, 2].SetSpan(width: 5, height: 1, align: ContentAlignment.MiddleLeft);
            grid[0, 3].Value = ResStr(5);
            grid[2, 3].Value = ResStr(6);
            grid[4, 3].Value = ResStr(7);
            grid[6, 3].Value = ResStr(8);
            grid.ResizeAutoHeight();
            Draw();
        }

        public void Draw()
        {
            var info = Seq.Info;
            // Fill lets the last column stretch with the control; WriteExcel switches this off
            // while it exports.
            grid.Columns.ToList().Last().AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill;

            grid[1, 0].Value = info.Maker.Company + "  " + info.Maker.UserName + "  " + info.Maker.MailAddress;
            grid[1, 1].Value = info.Mc.McStr(delimiter: " - ");
            grid[1, 2].Value = info.Mc.ShankType;
            grid[3, 2].Value = info.Process.MainPrgNo;
            grid[1, 3].Value = info.Process.WorkPartsNo;
            grid[3, 3].Value = info.Process.WorkPartsName;
            grid[5, 3].Value = info.Process.ProcessName;
            grid[7, 3].Value = info.Process.Material;
        }

        public void WriteExcel(ExcelWorksheet sheet, ref int offsetRow)
        {
            // During export the last column gets the same fixed 150 width as the other value
            // columns.
            grid.Columns.ToList().Last().AutoSizeMode = DataGridViewAutoSizeColumnMode.NotSet;
            grid.Columns.ToList().Last().Width = 150;
            try
            {
                var toExcel = new DataGridViewToExcel
                {
                    OffsetRow = offsetRow,
                    CellBackColorSupport = true,
                    CellForeColorSupport = true,
                    CellLineSupport = true,
                    ColumnAutoFitSupport = true
                };
                toExcel.Write(grid, sheet, null);
                // offsetRow moves down by 4 only if Write returns, so the caller's next block
                // starts below this table.
                offsetRow += this.grid.RowCount;
            }
            finally
            {
                // Runs even if the export throws, and puts the last column back into Fill mode.
                Draw();
            }
        }

        private static string ResStr(int no) 
            => ViewerPlugin.ResStr.Get(nameof(CommonInfoView), no);
    }
}
