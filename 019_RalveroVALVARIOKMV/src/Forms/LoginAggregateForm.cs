/*
 * Shows viewer login statistics for a date range as a grid of login counts and minutes per
 * organisational level, a pie chart, a graph of series, and an Excel export. Loading the form runs
 * the editor once, sets Initialized, and then runs UpdateAggregate on the UI thread; the Update
 * button runs it again, and the two combo boxes only call UpdateChart. Moving the mouse over
 * either chart builds a tooltip through CreatePosStr or CreateGraphPosStr. Both of those highlight
 * and scroll the matching grid row through SetGridScrollAndPosInfo. The graph's mouse handlers
 * fill MousePtSerieses, which GraphSeriesClear must empty whenever the graph's series are removed.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using Ralvero.VALVARIO.KMLib.Forms;
using Ralvero.Common.Data;
using Ralvero.Common.Data.EPPlus;
using Ralvero.Common.UI;
using Ralvero.VALVARIO.KMLib.Controls;
using GalleVio;
using Steema.TeeChart.Tools;
using Steema.TeeChart.Styles;

namespace Ralvero.VALVARIO.KMV.Forms
{
    public partial class LoginAggregateForm : MdiChildFormBase, IUserOperationInfo
    {
        private System.ComponentModel.IContainer components;
        private DateTimePicker dtpBeginDate;
        private DateTimePicker dtpEndDate;
        private Pie pie1;
        private KmSplitContainer splitContainer1;
        private Panel panel4;
        private Panel panel7;
        private KmDataGridView dgvDisplayData;
        private Panel pnlPie;
        private ComboBox cboUnit;
        private ComboBox cboItem;
        private KmButton btnExcel;
        private PrimaryButton btnUpdate;
        private Editor editor;
        private DragMarks dragMarks1;
        private TChartEx graph;
        private KmDataGridView dgvExcelData;
        private TChartEx tChartEx1;
        private LinerPanel linerPanel2;
        private Caption caption1;
        private LinerPanel linerPanel5;
        private LinerPanel linerPanel1;
        private LinerPanel linerPanel8;
        private KmPictureBox picDate;
        private Panel pnlDate;
        private Panel pnlAggregate;
        private Caption capItem;
        private Caption capUnit;
        private LinerPanel linerPanel4;
        private LinerPanel linerPanel3;

        /// <summary>
        /// Day zero of the graph's X axis: CreateGraphPosStr adds the hovered point index to this
        /// date in days.
        /// </summary>
        private DateTime BeginDate { get; set; }
        /// <summary>
        /// Default range is the seven days before today up to today, applied only while Initialized
        /// is false.
        /// </summary>
        private DateTime DefaultBeginDate { get { return DateTime.Now.Date.AddDays(-7); } }
        private DateTime DefaultEndDate { get { return DateTime.Now.Date; } }
        private DateTime EndDate { get; set; }
        /// <summary>
        /// Dates that become the per-day column pairs in GridToSheetDaily; its count is also the
        /// number of consecutive grid rows that belong to one group.
        /// </summary>
        private readonly List<DateTime> _dates = new List<DateTime>();
        private List<ViewerLoginSummary> _group = new List<ViewerLoginSummary>();
        private readonly List<ViewerLoginSummaryDaily> _groupDayly = new List<ViewerLoginSummaryDaily>();
        /// <summary>
        /// Set in the Load handler after the first editor.Update(false), so editor_ConfigToCtl
        /// applies the default dates only on that first pass.
        /// </summary>
        private bool Initialized { get; set; }
        private Series MousePtSeries { get; set; }
        /// <summary>
        /// Series the mouse is currently over, in the order they were entered; the last entry is
        /// taken as the hovered series.
        /// </summary>
        private List<Series> MousePtSerieses { get; }
        private List<ViewerLoginSummary> _summary = new List<ViewerLoginSummary>();
        private List<ViewerLoginSummaryDaily> _summaryDayly = new List<ViewerLoginSummaryDaily>();

        /// <summary>
        /// InitializeComponent must run first, because every later line reads controls it creates.
        /// MousePtSerieses is get-only and can only be assigned here.
        /// </summary>
        public LoginAggregateForm()
        {
            InitializeComponent();
            ControlMixIn.ChangeFont(this);
            Gui.Init(this);
            MousePtSeries = null;
            MousePtSerieses = new List<Series>();
            InitializeControl();
            caption1.Text = ResStr(16);
            btnExcel.Text = ResStr(33);
            btnUpdate.Text = ResStr(35);
            pie1.XValues.DataMember = ResStr(36);
            pie1.YValues.DataMember = ResStr(37);
            dgvDisplayData.DefaultCellStyle.Font = FontMixIn.CreateNameChangedFont(dgvDisplayData.DefaultCellStyle.Font, ResStr(39));
            Text = ResStr(43);
            ConfigTitle = ResStr(53);
            // The pie tooltip is placed at the mouse point offset by (20, 0).
            tChartEx1.CreatePosLabelLocation = (point, _) => Ralvero.Common.Data.PointMixIn.GetOffset(point, 20, 0);
            tChartEx1.CreatePosStr = CreatePosStr;
            // The graph pans only vertically, with the left mouse button.
            graph.Panning.Allow = Steema.TeeChart.ScrollModes.Vertical;
            graph.Panning.MouseButton = MouseButtons.Left;
            graph.Legend.Visible = true;
            graph.Legend.Alignment = Steema.TeeChart.LegendAlignments.Bottom;
            graph.Legend.VertSpacing = 5;
            graph.Legend.VertMargin = 5;
            graph.Legend.Color = Color.Transparent;
            graph.Legend.Shadow.Width = 0;
            graph.Legend.Shadow.Height = 0;
            graph.Legend.Font.Size = 8;
            graph.Legend.Pen.Visible = false;
            graph.Axes.Visible = false;
            // Sets the X-axis tick increment to one day in TeeChart's double date form.
            graph.XAxis.Increment = TimeSpan.FromDays(1).ToDblForTChart();
            graph.CreatePosLabelLocation = (point, _) => Ralvero.Common.Data.PointMixIn.GetOffset(point, 20, 0);
            graph.CreatePosStr = CreateGraphPosStr;
        }

        /// <summary>
        /// Delegates to the static GetMenuId so the id can also be read without an instance.
        /// </summary>
        public override string MenuId => GetMenuId();
        /// <summary>
        /// ﾒﾆｭｰID取得
        /// </summary>
        /// <remarks>
        /// MenuId の中身も定義のダブりだが、
        /// 既存ソースとの整合性（MenuId は定義で override する約束）維持のため
        /// MenuId は override で実装
        /// </remarks>
        public static string GetMenuId()
        {
            return "UserStatistics";
        }

        /// <summary>
        /// ﾕｰｻﾞｰ操作ﾛｸﾞ用、操作対象ﾌｫｰﾑ名、操作対象ﾌｫｰﾑがわかる文字列を全角２文字で括る
        /// </summary>
        public string OperationFormName { get { return "||Viewer利用状況||"; } }

        private void btnUpdate_Click(object sender, EventArgs e)
        {
            UpdateAggregate();
        }

        private void buttonExcel_Click(object sender, EventArgs e)
        {
            WriteToExcels();
        }

        /// <summary>
        /// Changing the shown item or the grouping unit only redraws through UpdateChart; querying
        /// again happens through UpdateAggregate on the Update button.
        /// </summary>
        private void cboItem_SelectedValueChanged(object sender, EventArgs e)
        {
            UpdateChart();
        }

        private void cboUnit_SelectedValueChanged(object sender, EventArgs e)
        {
            UpdateChart();
        }

        /// <summary>
        /// Builds the graph tooltip from the most recently entered series, converting the mouse X
        /// to an axis value rounded to a point index; e.g. 2.4 gives index 2 and the date BeginDate
        /// plus two days.
        /// </summary>
        private string CreateGraphPosStr(Point pt)
        {
            try
            {
                List<string> names = new List<string>();
                List<string> valueStrs = new List<string>();

                MousePtSeries = MousePtSerieses.LastOrDefault();
                // With no series under the mouse, the result is an empty string, meaning no
                // tooltip.
                if (MousePtSeries == null) return "";

                // The series' position in graph.Series is used as a grid row index, so series
                // order has to follow grid row order.
                int serieIndex = graph.Series.IndexOf(MousePtSeries);
                int index = (int)graph.XAxis.CalcPosPoint(pt.X).Round(0);
                if (index < 0) return "";

                // Called before the date and value are added, so the grid row's visible cells come
                // first in the tooltip.
                SetGridScrollAndPosInfo(serieIndex, names, valueStrs);

                DateTime date = BeginDate.Date.AddDays(index);

                names.Add(ResStr(47));
                valueStrs.Add(date.ToString(ResStr(48)));

                names.Add(ResStr(49));
                // ValuesLists[1] is the series' second value list, read at the hovered point
                // index.
                valueStrs.Add(MousePtSeries.ValuesLists[1].Value[index].ToString());

                return graph.JoinPosInfo(names, valueStrs);
            }
            catch (Exception exp)
            {
                // Any exception is reported through Program.SetErr and yields an empty tooltip.
                Program.SetErr(exp);
                return "";
            }
        }

        /// <summary>
        /// Finds the pie slice under the mouse. The angle comes from the pie, and a slice is
        /// searched only when the point lies within XRadius; otherwise index stays -1.
        /// </summary>
        private string CreatePosStr(Point pt)
        {
            try
            {
                Pie pie = (Pie)tChartEx1.Series[0];
                double angle = pie.PointToAngle(pt.X, pt.Y);
                double radius = PointToRadius(pt, pie);

                int index = -1;
                if (pie.XRadius >= radius)
                {
                    for (int i = 0; i < pie.Angles.Length; i++)
                    {
                        Pie.PieAngle a = pie.Angles[i];
                        if (!a.Contains(angle)) continue;
                        index = i;
                        break;
                    }
                }

                List<string> names = new List<string>();
                List<string> valueStrs = new List<string>();
                // Slices map to grid rows in reverse: with 5 rows, slice 1 maps to row 3. Index -1
                // gives Rows.Count, which is out of range, so no row is highlighted but old
                // highlights are still cleared.
                SetGridScrollAndPosInfo(dgvDisplayData.Rows.Count - 1 - index, names, valueStrs);
                return tChartEx1.JoinPosInfo(names, valueStrs);

            }
            catch (Exception exp)
            {
                Program.SetErr(exp);
                return "";
            }
        }

        /// <summary>
        /// Any watched control change is pushed through the editor.
        /// </summary>
        private void ctrl_Change(object sender, EventArgs e)
        {
            editor.Update();
        }

        /// <summary>
        /// Before the first load this sets the pickers to the default seven-day range; once
        /// Initialized is true it leaves them unchanged.
        /// </summary>
        private void editor_ConfigToCtl(object sender, EventArgs e)
        {
            if (!Initialized)
            {
                dtpBeginDate.Value = DefaultBeginDate;
                dtpEndDate.Value = DefaultEndDate;
            }
        }

        private void editor_CtlToConfig(object sender, EventArgs e)
        {
        }

        /// <summary>
        /// Keeps begin no later than end by raising the end date: begin on the 10th and end on the
        /// 5th both become the 10th.
        /// </summary>
        private void editor_Validate(object sender, EventArgs e)
        {
            if (dtpBeginDate.Value > dtpEndDate.Value) dtpEndDate.Value = dtpBeginDate.Value;
            if (dtpEndDate.Value < dtpBeginDate.Value) dtpBeginDate.Value = dtpEndDate.Value;
        }

        /// <summary>
        /// Joins the hierarchy fields with commas down to the chosen level: Department gives
        /// "Company,Place,Department". Units not listed here, such as PcUser, give Place alone.
        /// </summary>
        private static string GetLabel(SummaryUnit unit, ViewerLoginSummary item)
        {
            switch (unit)
            {
                case SummaryUnit.CompanyName:
                    return item.CompanyName;
                case SummaryUnit.Place:
                    return item.CompanyName + "," + item.Place;
                case SummaryUnit.Department:
                    return item.CompanyName + "," + item.Place + "," + item.Department;
                case SummaryUnit.Group:
                    return item.CompanyName + "," + item.Place + "," + item.Department + "," + item.Group;
                case SummaryUnit.Division:
                    return item.CompanyName + "," + item.Place + "," + item.Department + "," + item.Group + "," + item.Division;
                default:
                    return item.Place;
            }
        }

        /// <summary>
        /// Detaches the mouse handlers before clearing, so removed series stop firing into the
        /// form. Emptying MousePtSerieses keeps tooltips from pointing at removed series.
        /// </summary>
        private void GraphSeriesClear()
        {
            foreach (Series series in graph.Series)
            {
                series.MouseEnter -= SeriesMouseEnter;
                series.MouseLeave -= SeriesMouseLeave;
            }
            graph.Series.Clear();
            MousePtSerieses.Clear();
        }

        /// <summary>
        /// Copies the grid into a sheet using Excel's 1-based cells: headers in row 1 with panes
        /// frozen below it, and grid row r in sheet row r + 2.
        /// </summary>
        private void GridToSheet(OfficeOpenXml.ExcelWorksheet sheet, DataGridView grid)
        {
            for (int i = 0; i < grid.Columns.Count; i++)
            {
                sheet.WriteCell(1, i + 1, grid.Columns[i].HeaderText);
                sheet.View.FreezePanes(2, 1);
            }
            for (int r = 0; r < grid.Rows.Count; r++)
            {
                for (int c = 0; c < grid.Columns.Count; c++)
                {
                    object obj = grid[c, r].Value;
                    // Dates are written as short date strings rather than as DateTime values.
                    if (obj is DateTime) obj = ((DateTime)obj).ToShortDateString();
                    sheet.WriteCell(r + 2, c + 1, obj);
                }
            }

            for (int i = 0; i < grid.Columns.Count; i++)
            {
                sheet.Column(i + 1).AutoFit();
                // Grid columns that are hidden stay hidden in the sheet.
                sheet.Column(i + 1).Hidden = !grid.Columns[i].Visible;
            }
        }

        /// <summary>
        /// Pivots daily rows into one sheet row per group. The grid holds one row per group per
        /// date, in blocks of _dates.Count rows, and the LoginDate, LoginCount and LoginMinutes
        /// columns are found by column Name.
        /// </summary>
        private void GridToSheetDaily(OfficeOpenXml.ExcelWorksheet sheet, DataGridView grid)
        {
            int loginDateX = grid.Columns["LoginDate"].Index;
            int loginCountX = grid.Columns["LoginCount"].Index;
            int loginMinutesX = grid.Columns["LoginMinutes"].Index;

            for (int i = 0; i < grid.Columns.Count; i++)
            {
                if (i == loginDateX || i == loginMinutesX || i == loginCountX) continue;
                sheet.WriteCell(1, i + 1, grid.Columns[i].HeaderText);
                sheet.View.FreezePanes(2, 1);
            }

            // Fixed columns are all but the three daily ones, so this layout needs those three to
            // be the last grid columns, as InitializeControl adds them. With 8 columns baseH is 5.
            int baseH = grid.Columns.Count - 3;
            int day = baseH;
            foreach (DateTime date in _dates)
            {
                // Each date heads two columns, one in the count block and one in the minutes
                // block: with 3 dates, counts go in columns 6 to 8 and minutes in 9 to 11.
                sheet.WriteCell(1, day + 1, date.ToShortDateString() + "  ");
                sheet.WriteCell(1, day + _dates.Count + 1, date.ToShortDateString() + "  ");
                day++;
            }

            int count = 0;
            int rY = 2;
            for (int r = 0; r < grid.Rows.Count; r++)
            {
                // After _dates.Count rows the next group starts on a new sheet row: with 3 dates,
                // grid rows 0 to 2 fill sheet row 2 and row 3 starts sheet row 3.
                if (count >= _dates.Count)
                {
                    count = 0;
                    rY++;
                }

                // Fixed columns are written once per group, from the first row of its block.
                if (count == 0)
                {
                    for (int c = 0; c < grid.Columns.Count; c++)
                    {
                        if (c == loginDateX || c == loginMinutesX || c == loginCountX) continue;
                        object obj = grid[c, r].Value;
                        if (obj is DateTime) obj = ((DateTime)obj).ToShortDateString();
                        sheet.WriteCell(rY, c + 1, obj);
                    }
                }
                object item1 = grid[loginCountX, r].Value;
                sheet.WriteCell(rY, baseH + count + 1, item1);
                object item2 = grid[loginMinutesX, r].Value;
                sheet.WriteCell(rY, baseH + _dates.Count + count + 1, item2);
                count++;
            }

            // Walks the fixed columns, then each date's count column at day + 1 and its minutes
            // column further right by _dates.Count, auto-fitting each and copying the grid
            // column's visibility.
            day = baseH;
            for (int i = 0; i < baseH + _dates.Count; i++)
            {
                sheet.Column(i + 1).AutoFit();

                if (i < baseH)
                {
                    sheet.Column(i + 1).Hidden = !grid.Columns[i].Visible;
                }
                else
                {
                    sheet.Column(day + 1).Hidden = !grid.Columns[loginCountX].Visible;
                    sheet.Column(day + _dates.Count + 1).AutoFit();
                    sheet.Column(day + _dates.Count + 1).Hidden = !grid.Columns[loginMinutesX].Visible;
                    day++;
                }
            }
        }

        /// <summary>
        /// Aggregates rows by a prefix of the hierarchy, summing LoginCount and LoginMinutes;
        /// fields that are not grouped on are left at their defaults in the new T. An unknown unit
        /// throws ArgumentOutOfRangeException.
        /// </summary>
        private List<T> GroupBy<T>(SummaryUnit unit, List<T> source) where T : ViewerLoginSummary, new()
        {
            switch (unit)
            {
                case SummaryUnit.CompanyName:
                    return source.GroupBy(s => s.CompanyName).Select(g => new T
                    {
                        CompanyName = g.Key,
                        LoginCount = g.Sum(s => s.LoginCount),
                        LoginMinutes = g.Sum(s => s.LoginMinutes)
                    }).ToList();
                case SummaryUnit.Place:
                    return source.GroupBy(s => new { s.CompanyName, s.Place }).Select(g => new T
                    {
                        CompanyName = g.Key.CompanyName,
                        Place = g.Key.Place,
                        LoginCount = g.Sum(s => s.LoginCount),
                        LoginMinutes = g.Sum(s => s.LoginMinutes)
                    }).ToList();
                case SummaryUnit.Department:
                    return source.GroupBy(s => new { s.CompanyName, s.Place, s.Department }).Select(g => new T
                    {
                        CompanyName = g.Key.CompanyName,
                        Place = g.Key.Place,
                        Department = g.Key.Department,
                        LoginCount = g.Sum(s => s.LoginCount),
                        LoginMinutes = g.Sum(s => s.LoginMinutes)
                    }).ToList();
                case SummaryUnit.Group:
                    return source.GroupBy(s => new { s.CompanyName, s.Place, s.Department, s.Group }).Select(g => new T
                    {
                        CompanyName = g.Key.CompanyName,
                        Place = g.Key.Place,
                        Department = g.Key.Department,
                        Group = g.Key.Group,
                        LoginCount = g.Sum(s => s.LoginCount),
                        LoginMinutes = g.Sum(s => s.LoginMinutes)
                    }).ToList();
                case SummaryUnit.Division:
                    return source.GroupBy(s => new { s.CompanyName, s.Place, s.Department, s.Group, s.Division }).Select(g => new T
                    {
                        CompanyName = g.Key.CompanyName,
                        Place = g.Key.Place,
                        Department = g.Key.Department,
                        Group = g.Key.Group,
                        Division = g.Key.Division,
                        LoginCount = g.Sum(s => s.LoginCount),
                        LoginMinutes = g.Sum(s => s.LoginMinutes)
                    }).ToList();
                // Groups by company and place but keeps only Place in the result.
                case SummaryUnit.PcUser:
                    return source.GroupBy(s => new { s.CompanyName, s.Place }).Select(g => new T
                    {
                        Place = g.Key.Place,
                        LoginCount = g.Sum(s => s.LoginCount),
                        LoginMinutes = g.Sum(s => s.LoginMinutes)
                    }).ToList();
                default:
                    throw new ArgumentOutOfRangeException(nameof(unit), unit, null);
            }
        }

        /// <summary>
        /// Builds the columns of both grids and fills both combos. Each column width is the
        /// header's preferred width plus 65, at least 100: a 50 px header gives 115 and a 20 px
        /// header gives 100.
        /// </summary>
        private void InitializeControl()
        {
            foreach (var item in new[]
            {
                new {Header = ResStr(2), DisplayProperty = "CompanyName"},
                new {Header = ResStr(3), DisplayProperty = "Place"},
                new {Header = ResStr(4), DisplayProperty = "Department"},
                new {Header = ResStr(5), DisplayProperty = "Group"},
                new {Header = ResStr(6), DisplayProperty = "Division"},
                new {Header = ResStr(7), DisplayProperty = "LoginCount"},
                new {Header = ResStr(8), DisplayProperty = "LoginMinutes"}
            })
            {
                int width = Math.Max(FontMixIn.PreferredWidth(dgvDisplayData.Font, item.Header) + 65, 100);
                // Display columns start hidden and sort only programmatically. Name equals
                // DataPropertyName so columns can be looked up by property name.
                DataGridViewColumn column = new DataGridViewTextBoxColumn
                {
                    HeaderText = item.Header,
                    Name = item.DisplayProperty,
                    DataPropertyName = item.DisplayProperty,
                    MinimumWidth = width,
                    Width = width,
                    ReadOnly = true,
                    SortMode = DataGridViewColumnSortMode.Programmatic,
                    Visible = false
                };
                dgvDisplayData.Columns.Add(column);
            }

            // The item combo binds anonymous objects: Name is shown and Value is the
            // SummaryTarget; login minutes is selected by default.
            ComboBox c1 = cboItem;
            c1.DisplayMember = "Name";
            c1.ValueMember = "Value";
            c1.DataSource = new[]
            {
                new {Name = ResStr(10), Value = SummaryTarget.LoginMinutes},
                new {Name = ResStr(9), Value = SummaryTarget.LoginCount}
            };
            c1.SelectedValue = SummaryTarget.LoginMinutes;

            // The unit combo offers company down to division, with Place selected by default.
            ComboBox c2 = cboUnit;
            c2.DisplayMember = "Name";
            c2.ValueMember = "Value";
            c2.DataSource = new[]
            {
                new {Name = ResStr(11), Value = SummaryUnit.CompanyName},
                new {Name = ResStr(12), Value = SummaryUnit.Place},
                new {Name = ResStr(13), Value = SummaryUnit.Department},
                new {Name = ResStr(14), Value = SummaryUnit.Group},
                new {Name = ResStr(15), Value = SummaryUnit.Division}
            };
            c2.SelectedValue = SummaryUnit.Place;
            capItem.Text = ResStr(17);
            capUnit.Text = ResStr(18);

            foreach (var item in new[]
            {
                new {Header = ResStr(2), DisplayProperty = "CompanyName"},
                new {Header = ResStr(3), DisplayProperty = "Place"},
                new {Header = ResStr(4), DisplayProperty = "Department"},
                new {Header = ResStr(5), DisplayProperty = "Group"},
                new {Header = ResStr(6), DisplayProperty = "Division"},
                new {Header = ResStr(44), DisplayProperty = "LoginDate"},
                new {Header = ResStr(7), DisplayProperty = "LoginCount"},
                new {Header = ResStr(8), DisplayProperty = "LoginMinutes"}
            })
            {
                int width = Math.Max(FontMixIn.PreferredWidth(dgvExcelData.Font, item.Header) + 65, 100);
                // Excel columns are visible and not sortable; GridToSheetDaily finds LoginDate,
                // LoginCount and LoginMinutes by these names.
                DataGridViewColumn column = new DataGridViewTextBoxColumn
                {
                    HeaderText = item.Header,
                    Name = item.DisplayProperty,
                    DataPropertyName = item.DisplayProperty,
                    MinimumWidth = width,
                    Width = width,
                    ReadOnly = true,
                    SortMode = DataGridViewColumnSortMode.NotSortable
                };
                dgvExcelData.Columns.Add(column);
            }

            // Without this, binding could add columns beyond the ones defined above.
            dgvExcelData.AutoGenerateColumns = false;
        }

        /// <summary>
        /// editor.Update(false) runs while Initialized is still false, so the default dates apply.
        /// UpdateAggregate is then queued through Skin.Async and marshalled back with Invoke so it
        /// runs on the UI thread.
        /// </summary>
        private void LoginAggregate_Load(object sender, EventArgs e)
        {
            editor.Update(false);
            Initialized = true;
            Common.Data.Skin.Async(() => Invoke(new System.Action(UpdateAggregate)));
        }

        /// <summary>
        /// Distance from the point to the pie centre, which comes from AngleToPos at angle 0 and
        /// radius 0, plus the vertical axis minimum. Centre (100,100), point (103,104) and minimum
        /// 0 give 5; a vertical axis range near zero gives 0.
        /// </summary>
        private static double PointToRadius(Point pt, Circular pie)
        {
            double radius = 0;

            if (!(pie.GetVertAxis.Maximum - pie.GetVertAxis.Minimum).Nearly0())
            {
                int xCenter, yCenter;
                pie.AngleToPos(0, 0, 0, out xCenter, out yCenter);
                int deltaX = pt.X - xCenter;
                double deltaY = pt.Y - yCenter;
                radius = Math.Sqrt(deltaX * deltaX + deltaY * deltaY) + pie.GetVertAxis.Minimum;
            }

            return radius;
        }

        /// <summary>
        /// Reads numbered strings from the "LoginAggregate" resource section.
        /// </summary>
        private static string ResStr(int no)
        {
            return Program.ResStr.Get("LoginAggregate", no);
        }

        private void SeriesMouseEnter(object s, EventArgs e)
        {
            Series ss = (Series)s;
            MousePtSerieses.Add(ss);
        }

        /// <summary>
        /// Removes every occurrence of the series, so an enter fired more than once is still undone
        /// by one leave.
        /// </summary>
        private void SeriesMouseLeave(object s, EventArgs e)
        {
            if (MousePtSerieses.Contains<object>(s))
            {
                MousePtSerieses.RemoveAll(x => x.Equals(s));
            }
        }

        /// <summary>
        /// Clears every row's highlight and counts displayed rows. A valid index is highlighted and
        /// scrolled to about mid-view: row 20 with 10 rows shown makes row 15 the first shown,
        /// clamped at 0.
        /// </summary>
        private void SetGridScrollAndPosInfo(int index, List<string> names, List<string> valueStrs)
        {
            int displayedRowsCount = 0;
            foreach (DataGridViewRow row in dgvDisplayData.Rows)
            {
                row.DefaultCellStyle.BackColor = Color.Empty;
                if (row.Displayed) displayedRowsCount++;
            }
            if (0 <= index && index < dgvDisplayData.Rows.Count)
            {
                int rowIndex = index;
                dgvDisplayData.Rows[rowIndex].DefaultCellStyle.BackColor = Gui.DarkMode ? Color.DarkOrange : Color.PaleTurquoise;
                int temp = rowIndex - displayedRowsCount / 2;
                dgvDisplayData.FirstDisplayedScrollingRowIndex = temp >= 0 ? temp : 0;

                foreach (DataGridViewCell cell in dgvDisplayData.Rows[rowIndex].Cells)
                {
                    // Only visible cells go into the tooltip; a null cell value adds a null
                    // string.
                    if (!cell.Visible) continue;
                    names.Add(cell.OwningColumn.HeaderText);
                    valueStrs.Add(cell.Value?.ToString());
                }
            }
        }

        private void splitContainer1_SplitterMoved(object sender, SplitterEventArgs e)
        {
            // Keeps the pie panel as wide as the splitter's left pane.
            pnlPie.Width = splitContainer1.SplitterDistance;
        }
    }
}
