/*
 * Queries finished-process records for one parts number over a date range, optionally limited to
 * chosen machines, and charts each process name's cycle times as an average bar with its maximum
 * and minimum spread. Loading, or the refresh button, runs UpdateProcessEnds, then
 * CalculateAndDrawGraph, which runs GetGraphData, DrawGraph and PageChange in that order.
 * ProcessEnds, RefinedProcessEnds, GraphDatas and GraphProcessNames are shared state that each
 * step rebuilds in turn; GraphProcessNames index i is both the x value and the label of point i.
 * Clicking a bar narrows the grid to that process, and double-clicking a grid row opens its cut
 * result. The editor events copy NeckProcessSearchConfig to and from the filter controls.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Linq;
using System.Threading;
using System.Windows.Forms;
using Ralvero.Common.Data;
using Ralvero.Common.UI;
using Ralvero.VALVARIO.KMLib;
using Ralvero.VALVARIO.KMLib.Controls;
using Ralvero.VALVARIO.KMLib.Forms;
using Ralvero.VALVARIO.KMLib.Work;
using Ralvero.VALVARIO.KMV.DataSources;
using Ralvero.VALVARIO.KMV.Properties;
using GalleVio;
using GalleVio.AzureDb;
using GalleVio.AzureDb.SearchConditions;
using GalleVio.SqlServerModel;
using Steema.TeeChart;
using Steema.TeeChart.Drawing;
using Steema.TeeChart.Styles;

namespace Ralvero.VALVARIO.KMV.Forms
{
    /// <summary>
    /// Form behind the search menu entry; OperationFormName supplies the name used for
    /// IUserOperationInfo.
    /// </summary>
    public class NeckProcessSearchForm : MdiChildFormBase, IUserOperationInfo
    {
        /// <summary>
        /// GetGraphData keeps at most this many cycle times per process name. ProcessEnds is sorted
        /// newest first within a name, so these are the latest records.
        /// </summary>
        private const int _calcNumMax = 10;
        private const double _err = 1e-19d;

        /// <summary>
        /// True when the form was opened from the menu. In that case Load fills in the target
        /// machines, LoadDraw skips the first database search, and closing the form writes the
        /// config back to Program.MenuNeckProcessConfig.
        /// </summary>
        private readonly bool FromMenu;

        private IContainer components;
        private KmSplitContainer splitContainer1;
        private System.Windows.Forms.Panel panel3;
        private System.Windows.Forms.Panel panel4;
        private Editor editor;
        private TChartEx graph;
        private KmDataGridView dgvCuttingCondition;
        private PrimaryButton btnRefleshGraph;
        private System.Windows.Forms.Panel pnlMcLabel;
        private PanelEx pnlMcPadding1;
        private KmCheckBox chkNcSearch;
        private System.Windows.Forms.Panel panel5;
        private LinerPanel linerPanel3;
        private KmButton btnWorkPartsNoList;
        private Caption caption3;
        private LinerPanel linerPanel2;
        private DateTimePicker dtpEnd;
        private DateTimePicker dtpStart;
        private Caption caption4;
        private System.Windows.Forms.Panel pnlMcSelect;
        private Label labelSelectedMc;
        private KmButton btnMcSelect;
        private LinerPanel linerPanel1;
        private LinerPanel linerPanel4;
        private LinerPanel linerPanel8;
        private KmPictureBox picDate;
        private Label lblWorkPartsNo;

        /// <summary>
        /// Machine list for this form, read from the database on first use and kept afterwards.
        /// Only entries whose MajorType.IsMc() is true are included.
        /// </summary>
        private readonly Lazy<List<MachineInfo>> _dbMcList = new Lazy<List<MachineInfo>>(McListFromDb);

        /// <summary>
        /// Static, so every instance shares one parts-number list. The one-year window is measured
        /// from the first access and is not refreshed later.
        /// </summary>
        private static Lazy<List<PartsNums>> PartsNumList = new Lazy<List<PartsNums>>(GetPartsNumList);

        /// <summary>
        /// Cycle-time statistics keyed by process name. GetGraphData replaces it, and it stays null
        /// until the first calculation.
        /// </summary>
        private Dictionary<string, NeckData> GraphDatas { get; set; }

        /// <summary>
        /// Process names sorted by key. DrawGraph uses position i as x value i, and
        /// graph_ClickSeries maps a clicked valueIndex back to a name through this list.
        /// </summary>
        private List<string> GraphProcessNames { get; set; }

        public NeckProcessSearchConfig NeckProcessSearchConfig { get; }

        /// <summary>
        /// Full search result from UpdateProcessEnds, sorted by process name and then by newest
        /// StartDate.
        /// </summary>
        private List<ProcessEnd> ProcessEnds { get; set; }

        /// <summary>
        /// The records that were actually counted in the statistics (at most _calcNumMax per name).
        /// The same list object is cleared and refilled, and PageChange copies it into the grid.
        /// </summary>
        private List<ProcessEnd> RefinedProcessEnds { get; }

        private Series Series { get; set; }
        /// <summary>
        /// Property names of the grid columns to show. LoadDraw reads it from
        /// ColumnVisibilityConfig, and GetDataGridViewColumn checks each column against it.
        /// </summary>
        private HashSet<string> _displayInfo = new HashSet<string>();

        /// <summary>
        /// Creates the config and empty lists before any handler can use them, then replaces the
        /// designer texts with resource strings.
        /// </summary>
        public NeckProcessSearchForm(bool fromMenu)
        {
            FromMenu = fromMenu;
            InitializeComponent();
            this.ChangeFont();
            Gui.Init(this);
            NeckProcessSearchConfig = new NeckProcessSearchConfig();
            ProcessEnds = new List<ProcessEnd>();
            RefinedProcessEnds = new List<ProcessEnd>();
            GraphProcessNames = new List<string>();
            // The graph calls back into CreatePosStr to build its position label text.
            graph.CreatePosStr = CreatePosStr;
            Series = null;

            dgvCuttingCondition.DefaultCellStyle.Font = 
                FontMixIn.CreateNameChangedFont(dgvCuttingCondition.DefaultCellStyle.Font, ResStr(14));
            btnRefleshGraph.Text = ResStr(15);
            ConfigTitle = ResStr(16);
            chkNcSearch.Text = ResStr(17);
            labelSelectedMc.Text = ResStr(18);
            btnMcSelect.Text = ResStr(19);
            btnWorkPartsNoList.Text = ResStr(20);
            caption3.Text = ResStr(21);
            caption4.Text = ResStr(23);
            Text = ResStr(25);
        }

        public override string MenuId => GetMenuId();

        public static string GetMenuId()
        {
            return "BottleneckSearch";
        }

        /// <summary>
        /// Color for the error whiskers and for the minimum-side Error series. It changes with
        /// Gui.DarkMode.
        /// </summary>
        private Color ErrorColor => Gui.DarkMode ? Color.FromArgb(154, 89, 181) : Color.Black;

        /// <summary>
        /// Caps how many rows SearchDwhProcessEnd returns; only page 0 is requested.
        /// </summary>
        private int RowsInPage => Program.Config.Search.MaxDisplayRowNum;

        public string OperationFormName => "||ネック工程検索||";

        /// <summary>
        /// Sets the x-axis maximum to how many labels of the given width fit across the chart. For
        /// example, width 900 and label width 170 give Floor(5.29) = 5. A zero or negative size
        /// leaves the axis unchanged, which also avoids dividing by zero.
        /// </summary>
        protected static void AutoResizeXAxis(TChartEx graph, int labelSize)
        {
            if (graph.Size.Width <= 0 || labelSize <= 0)
            {
                return;
            }

            var num = DoubleMixIn.ToInt(Math.Floor(graph.Size.Width / (double)labelSize));
            graph.XAxis.Maximum = num;
        }

        /// <summary>
        /// Opens machine selection starting from the current targets. An empty result keeps the old
        /// targets. The finally block refreshes the machine count label even after an error.
        /// </summary>
        private void btnMcSelect_Click(object sender, EventArgs e)
        {
            try
            {
                var list = _dbMcList.Value.SelectItems(this, NeckProcessSearchConfig.TargetMc, false);
                if (list.Count <= 0)
                {
                    return;
                }

                NeckProcessSearchConfig.TargetMc = list;
                editor.Update();
            }
            catch (Exception ex)
            {
                Program.SetErr(ex);
            }
            finally
            {
                SetMcNamesText();
            }
        }

        /// <summary>
        /// Passes the search-and-draw sequence to Skin.Async. Controls are disabled and re-enabled
        /// through FormInvoke, and the finally block re-enables them even when the search throws.
        /// </summary>
        private void btnRefleshGraph_Click(object sender, EventArgs e)
        {
            Skin.Async(() =>
            {
                FormInvoke(delegate
                {
                    SetChildControlsEnabled(false);
                });
                try
                {
                    UpdateProcessEnds();
                    CalculateAndDrawGraph();
                }
                finally
                {
                    FormInvoke(delegate
                    {
                        SetChildControlsEnabled(true);
                    });
                }
            });
        }

        /// <summary>
        /// Loads parts numbers starting one year before now, with a progress display. Called only
        /// through the static Lazy.
        /// </summary>
        private static List<PartsNums> GetPartsNumList()
        {
            var list = new List<PartsNums>();
            Skin.Progress(ResStr(13), delegate
            {
                list = Program.Service.GetPartsNumList2(DateTime.Now.AddYears(-1));
            });
            return list;
        }

        /// <summary>
        /// Opens a parts-number dialog limited to one selection, seeded with the current date range
        /// and parts number. Cancelling leaves the config unchanged; otherwise the first selected
        /// number becomes TargetPartsNo.
        /// </summary>
        private void btnWorkPartsNoList_Click(object sender, EventArgs e)
        {
            Skin.Log("btnWorkPartsNoList_Click", delegate(SkinLogArgs c)
            {
                var partsNumAddForm = new PartsNumAddForm();
                partsNumAddForm.SelectedCount = 1;
                partsNumAddForm.BeginDate = NeckProcessSearchConfig.BeginDate;
                partsNumAddForm.EndDate = NeckProcessSearchConfig.EndDate;
                List<string> selectedWorkPartsNoList = null;
                if (StringMixIn.IsNullOrEmpty(NeckProcessSearchConfig.TargetPartsNo).Not())
                {
                    selectedWorkPartsNoList = new List<string>
                    {
                        NeckProcessSearchConfig.TargetPartsNo
                    };
                }

                c.AddLog("no");
                partsNumAddForm.Init(PartsNumList.Value, selectedWorkPartsNoList);
                c.AddLog("init");
                if (partsNumAddForm.ShowDialogAndDispose().IsCancel())
                {
                    return;
                }

                var searchPartsNums = partsNumAddForm.GetSearchPartsNums();
                NeckProcessSearchConfig.TargetPartsNo = searchPartsNums.First();
                editor.Update(false);
            });
        }

        /// <summary>
        /// Measures each label with a temporary Label in the axis font and returns the widest
        /// PreferredWidth plus offset. For example, widths 80 and 120 with offset 50 give 170. An
        /// empty list returns 0, which AutoResizeXAxis then ignores.
        /// </summary>
        protected int CalcXLabelWidth(TChartEx graph, List<string> labels, int offset = 50)
        {
            var font = new Font(graph.XAxis.Labels.Font.Name, graph.XAxis.Labels.Font.Size);
            var label = new Label
            {
                Font = font,
                Text = ""
            };
            var result = new Size(0, 0);
            foreach (var text in labels)
            {
                label.Text = text;
                var size = new Size(label.PreferredWidth, label.PreferredHeight);
                if (result.Width < size.Width + offset)
                {
                    result = new Size(label.PreferredWidth + offset, label.PreferredHeight);
                }
            }

            // The Label and Font exist only for measuring and are disposed here.
            label.Dispose();
            font.Dispose();
            return result.Width;
        }

        /// <summary>
        /// editor.Update reruns ConfigToCtl, which shows or hides the machine label and selection
        /// panel to match the flag.
        /// </summary>
        private void chkNcSearch_CheckedChanged(object sender, EventArgs e)
        {
            NeckProcessSearchConfig.McSearchEnabled = chkNcSearch.Checked;
            editor.Update();
        }

        /// <summary>
        /// Builds the error value for one Error point. A positive y returns err itself, the
        /// negative or zero min offset. Otherwise it returns y - |err|. A zero err becomes _err
        /// first, so avg 10 with min offset 0 gives 1e-19, and y -3 with err 2 gives -5.
        /// </summary>
        private double CorrectErrorValue(double y, double err)
        {
            if (err == 0.0)
            {
                err = _err;
            }

            if (y > 0.0)
            {
                return err;
            }

            return Math.Abs(err) * -1.0 + y;
        }

        /// <summary>
        /// Returns null if any list is null. Points are added only when xs is non-empty, and
        /// labels[i] becomes the label of point i. X values switch to DateTime mode when tx is
        /// DateTime.
        /// </summary>
        private ErrorBar CreateErrorBarSeries<tx, ty>(IList<tx> xs, IList<ty> ys, IList<string> labels, Color color)
        {
            if (xs == null) return null;
            if (ys == null) return null;
            if (labels == null) return null;

            var errorBar = new ErrorBar();
            errorBar.XValues.DateTime = typeof(tx) == typeof(DateTime);
            if (xs.Count >= 1)
            {
                errorBar.Add(xs.ToArray(), ys.ToArray());
            }

            errorBar.ErrorPen.Color = ErrorColor;
            errorBar.ErrorPen.Width = 2;
            errorBar.Color = color;
            errorBar.Pen.Color = Color.Black;
            errorBar.Marks.Visible = false;
            errorBar.SideMargins = true;
            errorBar.BarWidthPercent = 105;
            for (var i = 0; i < labels.Count; i++)
            {
                errorBar.Labels[i] = labels[i];
            }

            return errorBar;
        }

        /// <summary>
        /// Adds a point only for indexes that exist in xs, ys and mins, so the shortest list sets
        /// the point count. Each point's error value comes from CorrectErrorValue.
        /// </summary>
        private Error CreateErrorSeries(IList<double> xs, IList<double> ys, IList<double> mins, Color color)
        {
            if (xs == null) return null;
            if (ys == null) return null;

            var error = new Error();
            error.XValues.DateTime = false;
            for (var i = 0; i < xs.Count; i++)
            {
                if (i < ys.Count && i < mins.Count)
                {
                    error.Add(xs[i], ys[i], CorrectErrorValue(ys[i], mins[i]));
                }
            }

            error.Color = color;
            error.ErrorPen.Width = 2;
            error.Marks.Visible = false;
            error.SideMargins = true;
            error.BarWidthPercent = 105;
            return error;
        }

        /// <summary>
        /// Hover text for the graph, built from the position info that TChartEx computes at the
        /// pointer.
        /// </summary>
        private string CreatePosStr(Point pt)
        {
            graph.CreatePosInfo(pt, out var list, out var xss);
            return graph.JoinPosInfo(list, xss);
        }

        /// <summary>
        /// Turns the machine filter on only while the checkbox is checked and then sends the
        /// selected McIds. The date range comes from the config, with results sorted by StartDate,
        /// newest first.
        /// </summary>
        private ProcessEndSearchCondition CreateSearchCondition()
        {
            var condition = new ProcessEndSearchCondition();
            var neckProcessSearchConfig = NeckProcessSearchConfig;
            if (chkNcSearch.Checked)
            {
                condition.McIdFilterEnabled = true;
                condition.SelectedMcIdList = neckProcessSearchConfig.TargetMc
                    .Select(x => x.McId)
                    .ToList();
            }
            else
            {
                condition.McIdFilterEnabled = false;
            }

            condition.FromDate = neckProcessSearchConfig.BeginDate;
            condition.ToDate = neckProcessSearchConfig.EndDate;
            condition.SortColumn = "StartDate";
            condition.Acending = false;
            return condition;
        }

        private void ctrl_Change(object sender, EventArgs e)
        {
            editor.Update();
        }

        /// <summary>
        /// With no grouped data it shows a message and leaves the chart and grid as they are.
        /// Otherwise DrawGraph is posted to the UI thread and PageChange fills the grid with every
        /// refined record.
        /// </summary>
        private void CalculateAndDrawGraph()
        {
            GetGraphData(ProcessEnds);
            if (GraphDatas.Count <= 0)
            {
                MsgBox.Show(ResStr(1));
                return;
            }

            FormInvoke(DrawGraph);
            PageChange();
        }

        /// <summary>
        /// The row index can be used directly on the DataSource list because GetDataGridViewColumn
        /// makes every column non-sortable, so row order never differs from list order.
        /// </summary>
        private void dgvCuttingCondition_CellMouseDoubleClick(object sender, DataGridViewCellMouseEventArgs e)
        {
            if (e.RowIndex >= 0 && dgvCuttingCondition.Rows.Count > e.RowIndex)
            {
                DisplayProcessResult(((IList)dgvCuttingCondition.DataSource)[e.RowIndex]);
            }
        }

        /// <summary>
        /// Opens the cut result for the record's StartDate and machine. The LoadResult config is
        /// copied from the global config and then pointed at that machine. First throws if the McId
        /// is missing from the machine list.
        /// </summary>
        private void DisplayProcessResult(object targetValue)
        {
            if (!(targetValue is ProcessEnd processEnds))
            {
                return;
            }

            var startDate = processEnds.StartDate;
            var mcId = processEnds.McId;
            var machineInfo = _dbMcList.Value.First(x => x.McId == mcId);
            var loadResult = new LoadResult();
            loadResult.Config.CopyFrom(Program.Config.LoadResultConfig);
            loadResult.Config.TargetMc.CopyFrom(machineInfo);
            CutResultMixin.Show(new CutResult(loadResult), startDate, mcId);
        }

        /// <summary>
        /// Draws one ErrorBar series of averages with top whiskers at Max - Average, and one Error
        /// series with bottom whiskers at Min - Average. For example, times 8, 10 and 12 give a bar
        /// at 10 with +2 above and -2 below. Returns early when there are no points.
        /// </summary>
        private void DrawGraph()
        {
            var list = GraphDatas.Select(x => x.Key).ToList();
            list.Sort();
            GraphProcessNames = list;
            var xs = List.FromRange<double>(0.0, GraphProcessNames.Count - 1);
            if (xs.Count <= 0)
            {
                return;
            }

            // Removes the previous series before the new pair is added.
            graph.Series.Clear(true);
            Skin.Log(ResStr(2), delegate
            {
                Skin.Progress(ResStr(3), delegate
                {
                    var ys = (from x in GraphProcessNames select GraphDatas[x].Average).ToList();
                    var maxOffsets = (from x in GraphProcessNames select GraphDatas[x].Max - GraphDatas[x].Average)
                        .ToList();
                    var minOffsets = (from x in GraphProcessNames select GraphDatas[x].Min - GraphDatas[x].Average)
                        .ToList();
                    var barColor = graph.GetStandardBarColor().Blend(Color.Black, 0.2);
                    var errorBar = CreateErrorBarSeries(xs, ys, GraphProcessNames, barColor);
                    graph.Series.Add(errorBar);
                    errorBar.ErrorValues.Value = maxOffsets.ToArray();
                    errorBar.ErrorStyle = ErrorStyles.Top;
                    errorBar.ErrorWidth = 24;
                    errorBar.CustomBarWidth = graph.Width / 20;
                    Series = errorBar;
                    errorBar.Title = ResStr(4);

                    var error = CreateErrorSeries(xs, ys, minOffsets, ErrorColor);
                    graph.Series.Add(error);
                    error.ErrorWidth = 24;
                    error.ErrorStyle = ErrorStyles.Bottom;
                    error.CustomBarWidth = graph.Width / 20;
                    if (graph.Series.Count <= 0)
                    {
                        graph.AddDummySeries();
                    }

                    // The x-axis starts at -1 so point 0 is not drawn on the left edge. The
                    // maximum then shrinks to what the labels allow, but the upper limit is kept
                    // at least at the point count so panning can reach every process.
                    graph.XAxis.Minimum = -1.0;
                    graph.XAxis.Increment = 1.0;
                    graph.XAxis.Maximum = graph.XAxis.Minimum + 10.0;
                    var labelWidth = CalcXLabelWidth(graph, GraphProcessNames);
                    AutoResizeXAxis(graph, labelWidth);
                    graph.XAxis.SetLimitMin(graph.XAxis.Minimum);
                    graph.XAxis.SetLimitMax(Math.Max(xs.Count, graph.XAxis.Maximum));
                    graph.XAxis.AdjustLimit();
                    // The y-axis top is set to the largest Max, so the highest top whisker stays
                    // inside the axis.
                    graph.YAxis.Maximum = (from x in GraphDatas select x.Value.Max).ToList().Max();
                    graph.YAxis.SetLimitMax(graph.YAxis.Maximum);
                    graph.Refresh();
                });
            });
        }

        /// <summary>
        /// Pushes the config into the controls. The machine widgets are shown only while the
        /// machine filter is on.
        /// </summary>
        private void editor_ConfigToCtl(object sender, EventArgs e)
        {
            var neckProcessSearchConfig = NeckProcessSearchConfig;
            chkNcSearch.Checked = neckProcessSearchConfig.McSearchEnabled;
            labelSelectedMc.Visible = chkNcSearch.Checked;
            pnlMcSelect.Visible = chkNcSearch.Checked;
            SetMcNamesText();
            dtpStart.Value = neckProcessSearchConfig.BeginDate;
            dtpEnd.Value = neckProcessSearchConfig.EndDate;
            lblWorkPartsNo.Text = neckProcessSearchConfig.TargetPartsNo;
        }

        /// <summary>
        /// Keeps only the date part of each picker value, so time of day is dropped.
        /// </summary>
        private void editor_CtlToConfig(object sender, EventArgs e)
        {
            NeckProcessSearchConfig.BeginDate = dtpStart.Value.Date;
            NeckProcessSearchConfig.EndDate = dtpEnd.Value.Date;
        }

        private void editor_Validate(object sender, EventArgs e)
        {
            NeckProcessSearchConfig.Validated();
        }

        /// <summary>
        /// Posts act to the UI thread through BeginInvokeIfRequired, so the caller may continue
        /// before act has run.
        /// </summary>
        private void FormInvoke(Action act)
        {
            this.BeginInvokeIfRequired(delegate { act(); });
        }

        /// <summary>
        /// Builds one grid column and shows it only when its DisplayProperty appears in
        /// _displayInfo. Sorting is disabled to keep grid rows in the same order as the DataSource.
        /// </summary>
        private void GetDataGridViewColumn(GridDisplayInfo info)
        {
            var dataGridViewTextBoxColumn = info.ToColumn(dgvCuttingCondition);
            dataGridViewTextBoxColumn.SortMode = DataGridViewColumnSortMode.NotSortable;
            dataGridViewTextBoxColumn.Visible = _displayInfo.Contains(info.DisplayProperty);
            dgvCuttingCondition.Columns.Add(dataGridViewTextBoxColumn);
        }

        /// <summary>
        /// Groups records that have a CycleTime by ProcessName and keeps at most _calcNumMax values
        /// per name. Every kept record is also added to RefinedProcessEnds. For example, 12 records
        /// for one name keep the first 10 in list order. Records without a cycle time are dropped
        /// from both the chart and the grid.
        /// </summary>
        private void GetGraphData(List<ProcessEnd> selectedEnds)
        {
            var dictionary = new Dictionary<string, List<double>>();
            RefinedProcessEnds.Clear();
            foreach (var processEnd in selectedEnds)
            {
                if (processEnd.CycleTime.HasValue)
                {
                    if (dictionary.ContainsKey(processEnd.ProcessName))
                    {
                        if (dictionary[processEnd.ProcessName].Count < _calcNumMax)
                        {
                            dictionary[processEnd.ProcessName].Add(processEnd.CycleTime.Value);
                            RefinedProcessEnds.Add(processEnd);
                        }
                    }
                    else
                    {
                        dictionary[processEnd.ProcessName] = new List<double>();
                        dictionary[processEnd.ProcessName].Add(processEnd.CycleTime.Value);
                        RefinedProcessEnds.Add(processEnd);
                    }
                }
            }

            var neckDatas = GetNeckDatas(dictionary);
            GraphDatas = neckDatas;
        }

        /// <summary>
        /// Computes sum, max and min in one pass per name and skips empty lists. For example, 8, 10
        /// and 12 give Average 10, Max 12 and Min 8.
        /// </summary>
        private static Dictionary<string, NeckData> GetNeckDatas(Dictionary<string, List<double>> datas)
        {
            var dictionary = new Dictionary<string, NeckData>();
            foreach (var item in datas)
            {
                if (item.Value.IsNullOrEmpty()) continue;

                var neckData = new NeckData();
                var sum = 0.0;
                var max = double.MinValue;
                var min = double.MaxValue;
                foreach (var value in item.Value)
                {
                    sum += value;
                    if (value > max)
                    {
                        max = value;
                    }

                    if (value < min)
                    {
                        min = value;
                    }
                }

                neckData.Max = max;
                neckData.Min = min;
                neckData.Average = sum / item.Value.Count.ToDbl();
                dictionary[item.Key] = neckData;
            }

            return dictionary;
        }

        /// <summary>
        /// Only the left button filters, because GraphInit gives the right button to panning.
        /// valueIndex selects the process name by the same position it was drawn at.
        /// </summary>
        private void graph_ClickSeries(object sender, Series s, int valueIndex, MouseEventArgs e)
        {
            if (e.Button != MouseButtons.Left)
            {
                return;
            }

            var searchProcessName = GraphProcessNames[valueIndex];
            PageChange(searchProcessName);
        }

        /// <summary>
        /// Adds a placeholder series and sets up axis titles and fonts, text labels on the x-axis,
        /// a y-axis starting at 0 with automatic scaling, right-button panning in both directions,
        /// and a hidden legend.
        /// </summary>
        private void GraphInit()
        {
            var series = new Steema.TeeChart.Styles.ErrorBar();
            graph.Series.Add(series);
            if (graph.Series.Count == 0)
            {
                graph.AddDummySeries();
            }

            graph.XAxis.Title.Visible = true;
            graph.XAxis.Title.Text = ResStr(5);
            graph.XAxis.Visible = true;
            graph.XAxis.Labels.Visible = true;
            graph.XAxis.Title.Font.Size = 12;
            graph.XAxis.Labels.Font.Size = 12;
            graph.XAxis.Labels.CustomSize = 14;
            graph.XAxis.Labels.Style = AxisLabelStyle.Text;
            graph.XAxis.Labels.Separation = 0;
            graph.YAxis.Title.Text = ResStr(6);
            graph.YAxis.Title.Visible = true;
            graph.YAxis.Title.Font.Size = 12;
            graph.YAxis.Labels.Font.Size = 12;
            graph.YAxis.Minimum = 0.0;
            graph.YAxis.Maximum = 100.0;
            graph.YAxis.MaximumOffset = 28;
            graph.YAxis.Automatic = true;
            graph.Zoom.SetParam();
            graph.Panel.MarginBottom = 0.0;
            graph.Panel.MarginLeft = 10.0;
            graph.Panel.MarginRight = 10.0;
            graph.YAxis.SetLimitMin(0.0);
            graph.Y2Axis.SetLimitMin(0.0);
            graph.Panning.Allow = ScrollModes.Both;
            graph.Panning.MouseButton = MouseButtons.Right;
            graph.Legend.Visible = false;
            graph.Refresh();
        }

        /// <summary>
        /// Clears and rebuilds all columns on every call, so column visibility always follows the
        /// current _displayInfo.
        /// </summary>
        private void InitializeDataGridView()
        {
            dgvCuttingCondition.AutoGenerateColumns = false;
            dgvCuttingCondition.Columns.Clear();
            foreach (var info in GridDisplayInfo.GetDisplayColumns(typeof(ProcessEndColumns), Program.Service?.AccountLengthUnit))
            {
                GetDataGridViewColumn(info);
            }
        }

        /// <summary>
        /// Lists the selected machines one per line.
        /// </summary>
        private void labelSelectedMc_DoubleClick(object sender, EventArgs e)
        {
            MsgBox.Show(NeckProcessSearchConfig.TargetMc.Select(x => x.McStr(",")).JoinStr("\n"), ResStr(9));
        }

        /// <summary>
        /// Shared load step. The form stays disabled during loading, and the finally block
        /// re-enables it and refreshes the editor whether the load succeeded, stopped early or
        /// threw.
        /// </summary>
        private void LoadDraw()
        {
            try
            {
                // ここは必ず取得
                _displayInfo = Program.Config.ColumnVisibilityConfig.DisplayInfo?[MessageType.ProcessEnd] ?? new HashSet<string>();
                FormInvoke(() => {Enabled = false;});

                if (FromMenu)
                {
                    return;
                }

                // ここから先はDB依存
                UpdateProcessEnds();
                // Posted through FormInvoke, so the calculation itself runs on the UI thread.
                FormInvoke(CalculateAndDrawGraph);
            }
            catch (Exception e)
            {
                Program.SetErr(e);
            }
            finally
            {
                FormInvoke(() =>
                {
                    editor.Update(false);
                    Enabled = true;
                    Refresh();
                });
            }
        }

        private static List<MachineInfo> McListFromDb()
        {
            return
                Program.DbManager.GetMcList(false, true, false, false, true).Where(x => x.MajorType.IsMc()).ToList();
        }

        /// <summary>
        /// Only forms opened from the menu save their config back, so the next menu-opened form
        /// starts from these settings.
        /// </summary>
        private void NeckProcessSearchForm_FormClosed(object sender, FormClosedEventArgs e)
        {
            if (FromMenu)
            {
                Program.MenuNeckProcessConfig.CopyFrom(NeckProcessSearchConfig);
            }
        }

        /// <summary>
        /// Startup order: fill in target machines (menu case only), set up the graph, push the
        /// config into the controls, then LoadDraw. Each step is logged through the SkinLogArgs.
        /// </summary>
        private void NeckProcessSearchForm_Load(object sender, EventArgs e)
        {
            Thread.Sleep(100);
            Skin.Async(() =>
            {
                Skin.Log("NeckProcessSearchForm_Load", delegate(SkinLogArgs c)
                {
                    if (FromMenu)
                    {
                        var list = _dbMcList.Value;
                        NeckProcessSearchConfig.ComplementTargetMc(list);
                        c.AddLog("ComplementTargetMc");
                    }

                    FormInvoke(GraphInit);
                    c.AddLog("GraphInit");
                    FormInvoke(delegate { editor.Update(false); });
                    c.AddLog("Update");
                    LoadDraw();
                    c.AddLog("LoadDraw");
                });
            });
        }

        /// <summary>
        /// Copies RefinedProcessEnds so that filtering by searchProcessName never changes the
        /// shared list; null shows every record. The grid is rebuilt with a blocking Invoke. Any
        /// error is logged and shown in a message box.
        /// </summary>
        private void PageChange(string searchProcessName = null)
        {
            Skin.Async(() =>
            {
                Skin.Progress(ResStr(7), delegate
                {
                    try
                    {
                        var result = new List<ProcessEnd>();
                        result.AddRange(RefinedProcessEnds);
                        if (searchProcessName != null)
                        {
                            result = result.Where(x => x.ProcessName.Equals(searchProcessName)).ToList();
                        }

                        Invoke(new Action(delegate
                        {
                            InitializeDataGridView();
                            dgvCuttingCondition.DataSource = result;
                            dgvCuttingCondition.Refresh();
                            dgvCuttingCondition.AutoResizeColumns(DataGridViewAutoSizeColumnsMode.AllCells);
                        }));
                    }
                    catch (Exception ex)
                    {
                        Program.SetErr(ex);
                        Program.ShowErrMsgBox(ex, MsgBoxButtons.OK);
                    }
                });
            });
        }

        /// <summary>
        /// Looks up localized string number no in the section for this form.
        /// </summary>
        private static string ResStr(int no)
        {
            return Program.ResStr.Get("NeckProcessSearchForm", no);
        }

        /// <summary>
        /// Adds a filter for the single TargetPartsNo to the base condition and returns only the
        /// first page, up to RowsInPage rows.
        /// </summary>
        private List<ProcessEnd> SearchTargetWorkPartsNos()
        {
            var processEndSearchCondition = CreateSearchCondition();
            processEndSearchCondition.WorkPartsNoFilterEnabled = true;
            processEndSearchCondition.SelectedWorkPartsNoList = new List<string>();
            processEndSearchCondition.SelectedWorkPartsNoList.Add(NeckProcessSearchConfig.TargetPartsNo);
            return Program.Service.SearchDwhProcessEnd(processEndSearchCondition, RowsInPage, 0)
                .ResultList;
        }

        /// <summary>
        /// Shows the number of selected machines, using 0 when TargetMc is null.
        /// </summary>
        private void SetMcNamesText()
        {
            labelSelectedMc.Text = string.Format(ResStr(10), NeckProcessSearchConfig.TargetMc?.Count ?? 0);
        }

        /// <summary>
        /// Draws each legend symbol as a plain rectangle.
        /// </summary>
        private void Symbol_OnSymbolDraw(object sender, SymbolDrawEventArgs e)
        {
            var rect = e.Rect;
            graph.Chart.Graphics3D.Rectangle(rect);
        }

        /// <summary>
        /// Replaces null process names with "" so grouping keys and the Equals filter in PageChange
        /// work. The list is then sorted by name ascending and StartDate descending. For example,
        /// A@10:00, B@09:00 and A@11:00 become A@11:00, A@10:00, B@09:00, which lets GetGraphData
        /// keep the latest records.
        /// </summary>
        private void UpdateProcessEnds()
        {
            var list = new List<ProcessEnd>();
            Skin.Progress(ResStr(7), delegate
            {
                list = SearchTargetWorkPartsNos();
            });

            foreach (var processEnd in list)
            {
                if (processEnd.ProcessName == null)
                {
                    processEnd.ProcessName = "";
                }
            }

            ProcessEnds = list;
            ProcessEnds.Sort(delegate(ProcessEnd x, ProcessEnd y)
            {
                var num = 0;
                if (y.ProcessName != null && x.ProcessName != null)
                {
                    num = -y.ProcessName.CompareTo(x.ProcessName);
                }

                if (num == 0)
                {
                    num = y.StartDate.CompareTo(x.StartDate);
                }

                return num;
            });
        }

        /// <summary>
        /// Disposes the designer components container before the base form is disposed.
        /// </summary>
        protected override void Dispose(bool disposing)
        {
            if (disposing && components != null)
            {
                components.Dispose();
            }

            base.Dispose(disposing);
        }

        /// <summary>
        /// Designer layout: a horizontal split with the chart above and the grid below, filter
        /// controls in the config panel, and the event wiring that the handlers above depend on.
        /// </summary>
        private void InitializeComponent()
        {
            components = new Container();
            var dataGridViewCellStyle1 = new DataGridViewCellStyle();
            var dataGridViewCellStyle2 = new DataGridViewCellStyle();
            var resources = new ComponentResourceManager(typeof(NeckProcessSearchForm));
            splitContainer1 = new KmSplitContainer();
            panel3 = new System.Windows.Forms.Panel();
            graph = new TChartEx();
            panel4 = new System.Windows.Forms.Panel();
            dgvCuttingCondition = new KmDataGridView();
            panel5 = new System.Windows.Forms.Panel();
            linerPanel3 = new LinerPanel();
            btnWorkPartsNoList = new KmButton();
            lblWorkPartsNo = new Label();
            caption3 = new Caption();
            linerPanel4 = new LinerPanel();
            dtpEnd = new DateTimePicker();
            linerPanel8 = new LinerPanel();
            picDate = new KmPictureBox();
            linerPanel2 = new LinerPanel();
            dtpStart = new DateTimePicker();
            caption4 = new Caption();
            pnlMcSelect = new System.Windows.Forms.Panel();
            btnMcSelect = new KmButton();
            labelSelectedMc = new Label();
            pnlMcLabel = new System.Windows.Forms.Panel();
            pnlMcPadding1 = new PanelEx();
            chkNcSearch = new KmCheckBox();
            btnRefleshGraph = new PrimaryButton();
            editor = new Editor(components);
            linerPanel1 = new LinerPanel();
            pnlConfig.SuspendLayout();
            pnlMain.SuspendLayout();
            pnlConfigTool.SuspendLayout();
            ((ISupportInitialize)splitContainer1).BeginInit();
            splitContainer1.Panel1.SuspendLayout();
            splitContainer1.Panel2.SuspendLayout();
            splitContainer1.SuspendLayout();
            panel3.SuspendLayout();
            panel4.SuspendLayout();
            ((ISupportInitialize)dgvCuttingCondition).BeginInit();
            panel5.SuspendLayout();
            linerPanel3.SuspendLayout();
            linerPanel4.SuspendLayout();
            linerPanel8.SuspendLayout();
            ((ISupportInitialize)picDate).BeginInit();
            linerPanel2.SuspendLayout();
            pnlMcSelect.SuspendLayout();
            pnlMcLabel.SuspendLayout();
            linerPanel1.SuspendLayout();
            SuspendLayout();
            // 
            // pnlConfig
            // 
            pnlConfig.BackColor = Color.Transparent;
            pnlConfig.Controls.Add(panel5);
            pnlConfig.Controls.Add(pnlMcSelect);
            pnlConfig.Controls.Add(labelSelectedMc);
            pnlConfig.Controls.Add(pnlMcLabel);
            pnlConfig.Size = new Size(350, 591);
            // 
            // pnlMain
            // 
            pnlMain.Controls.Add(splitContainer1);
            pnlMain.Location = new Point(360, 0);
            pnlMain.Size = new Size(904, 681);
            // 
            // pnlConfigTool
            // 
            pnlConfigTool.Controls.Add(linerPanel1);
            pnlConfigTool.Size = new Size(350, 60);
            // 
            // pnlBottom
            // 
            pnlBottom.Location = new Point(0, 681);
            pnlBottom.Size = new Size(1264, 0);
            // 
            // splitContainer1
            // 
            splitContainer1.BackColor = SystemColors.Control;
            splitContainer1.CanExpand = true;
            splitContainer1.Dock = DockStyle.Fill;
            splitContainer1.Location = new Point(0, 0);
            splitContainer1.MouseOverSplitterColor = Color.Empty;
            splitContainer1.Name = "splitContainer1";
            splitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal;
            splitContainer1.Panel1.Controls.Add(panel3);
            splitContainer1.Panel1MinSize = 0;
            splitContainer1.Panel2.Controls.Add(panel4);
            splitContainer1.Panel2MinSize = 0;
            splitContainer1.Size = new Size(904, 681);
            splitContainer1.SplitterDistance = 343;
            splitContainer1.SplitterWidth = 10;
            splitContainer1.TabIndex = 1;
            splitContainer1.TabStop = false;
            // 
            // panel3
            // 
            panel3.Controls.Add(graph);
            panel3.Dock = DockStyle.Fill;
            panel3.Location = new Point(0, 0);
            panel3.Name = "panel3";
            panel3.Padding = new Padding(2);
            panel3.Size = new Size(904, 343);
            panel3.TabIndex = 0;
            // 
            // graph
            // 
            graph.Aspect.View3D = false;
            graph.Axes.Bottom.Automatic = false;
            graph.Axes.Bottom.AutomaticMaximum = false;
            graph.Axes.Bottom.AutomaticMinimum = false;
            graph.Axes.Bottom.AxisPen.Width = 1;
            graph.Axes.Bottom.Labels.Bevel.ColorOne = Color.FromArgb(255, 255, 255);
            graph.Axes.Bottom.Labels.Bevel.ColorTwo = Color.FromArgb(128, 128, 128);
            graph.Axes.Bottom.Labels.Bevel.StringColorOne = "FFFFFFFF";
            graph.Axes.Bottom.Labels.Bevel.StringColorTwo = "FF808080";
            graph.Axes.Bottom.Labels.Font.Name = "||ＭＳ Ｐゴシック||";
            graph.Axes.Bottom.Labels.Font.Size = 9;
            graph.Axes.Bottom.Labels.Font.SizeFloat = 9F;
            graph.Axes.Bottom.Labels.Separation = 1;
            graph.Axes.Bottom.Labels.ValueFormat = "0.#####;;0";
            graph.Axes.Bottom.Maximum = 100D;
            graph.Axes.Bottom.MaximumOffset = 1;
            graph.Axes.Bottom.Minimum = 0D;
            graph.Axes.Bottom.MinimumOffset = 1;
            graph.Axes.Bottom.MinorTicks.Color = Color.Black;
            graph.Axes.Bottom.MinorTicks.Length = 1;
            graph.Axes.Bottom.PositionUnits = PositionUnits.Pixels;
            graph.Axes.Bottom.Ticks.Color = Color.Black;
            graph.Axes.Bottom.Ticks.Length = 3;
            graph.Axes.Bottom.Title.Bevel.ColorOne = Color.FromArgb(255, 255, 255);
            graph.Axes.Bottom.Title.Bevel.ColorTwo = Color.FromArgb(128, 128, 128);
            graph.Axes.Bottom.Title.Bevel.StringColorOne = "FFFFFFFF";
            graph.Axes.Bottom.Title.Bevel.StringColorTwo = "FF808080";
            graph.Axes.Bottom.Title.Font.Name = "||ＭＳ Ｐゴシック||";
            graph.Axes.Bottom.Title.Font.Size = 9;
            graph.Axes.Bottom.Title.Font.SizeFloat = 9F;
            graph.Axes.Depth.Automatic = false;
            graph.Axes.Depth.AutomaticMaximum = false;
            graph.Axes.Depth.AutomaticMinimum = false;
            graph.Axes.Depth.AxisPen.Width = 1;
            graph.Axes.Depth.Labels.Bevel.ColorOne = Color.FromArgb(255, 255, 255);
            graph.Axes.Depth.Labels.Bevel.ColorTwo = Color.FromArgb(128, 128, 128);
            graph.Axes.Depth.Labels.Bevel.StringColorOne = "FFFFFFFF";
            graph.Axes.Depth.Labels.Bevel.StringColorTwo = "FF808080";
            graph.Axes.Depth.Labels.Font.Name = "||ＭＳ Ｐゴシック||";
            graph.Axes.Depth.Labels.Font.Size = 9;
            graph.Axes.Depth.Labels.Font.SizeFloat = 9F;
            graph.Axes.Depth.Labels.Separation = 1;
            graph.Axes.Depth.Labels.ValueFormat = "0.#####;;0";
            graph.Axes.Depth.LabelsAsSeriesTitles = true;
            graph.Axes.Depth.Maximum = 100D;
            graph.Axes.Depth.MaximumOffset = 1;
            graph.Axes.Depth.Minimum = 0D;
            graph.Axes.Depth.MinimumOffset = 1;
            graph.Axes.Depth.MinorTicks.Color = Color.Black;
            graph.Axes.Depth.MinorTicks.Length = 1;
            graph.Axes.Depth.PositionUnits = PositionUnits.Pixels;
            graph.Axes.Depth.RelativePosition = 1D;
            graph.Axes.Depth.Ticks.Color = Color.Black;
            graph.Axes.Depth.Ticks.Length = 3;
            graph.Axes.Depth.Title.Bevel.ColorOne = Color.FromArgb(255, 255, 255);
            graph.Axes.Depth.Title.Bevel.ColorTwo = Color.FromArgb(128, 128, 128);
            graph.Axes.Depth.Title.Bevel.StringColorOne = "FFFFFFFF";
            graph.Axes.Depth.Title.Bevel.StringColorTwo = "FF808080";
            graph.Axes.Depth.Title.Font.Name = "||ＭＳ Ｐゴシック||";
            graph.Axes.Depth.Title.Font.Size = 9;
            graph.Axes.Depth.Title.Font.SizeFloat = 9F;
            graph.Axes.DepthTop.Automatic = false;
            graph.Axes.DepthTop.AutomaticMaximum = false;
            graph.Axes.DepthTop.AutomaticMinimum = false;
            graph.Axes.DepthTop.AxisPen.Width = 1;
            graph.Axes.DepthTop.Labels.Bevel.ColorOne = Color.FromArgb(255, 255, 255);
            graph.Axes.DepthTop.Labels.Bevel.ColorTwo = Color.FromArgb(128, 128, 128);
            graph.Axes.DepthTop.Labels.Bevel.StringColorOne = "FFFFFFFF";
            graph.Axes.DepthTop.Labels.Bevel.StringColorTwo = "FF808080";
            graph.Axes.DepthTop.Labels.Font.Name = "||ＭＳ Ｐゴシック||";
            graph.Axes.DepthTop.Labels.Font.Size = 9;
            graph.Axes.DepthTop.Labels.Font.SizeFloat = 9F;
            graph.Axes.DepthTop.Labels.Separation = 1;
            graph.Axes.DepthTop.Labels.ValueFormat = "0.#####;;0";
            graph.Axes.DepthTop.LabelsAsSeriesTitles = true;
            graph.Axes.DepthTop.Maximum = 100D;
            graph.Axes.DepthTop.MaximumOffset = 1;
            graph.Axes.DepthTop.Minimum = 0D;
            graph.Axes.DepthTop.MinimumOffset = 1;
            graph.Axes.DepthTop.MinorTicks.Color = Color.Black;
            graph.Axes.DepthTop.MinorTicks.Length = 1;
            graph.Axes.DepthTop.PositionUnits = PositionUnits.Pixels;
            graph.Axes.DepthTop.Ticks.Color = Color.Black;
            graph.Axes.DepthTop.Ticks.Length = 3;
            graph.Axes.DepthTop.Title.Bevel.ColorOne = Color.FromArgb(255, 255, 255);
            graph.Axes.DepthTop.Title.Bevel.ColorTwo = Color.FromArgb(128, 128, 128);
            graph.Axes.DepthTop.Title.Bevel.StringColorOne = "FFFFFFFF";
            graph.Axes.DepthTop.Title.Bevel.StringColorTwo = "FF808080";
            graph.Axes.DepthTop.Title.Font.Name = "||ＭＳ Ｐゴシック||";
            graph.Axes.DepthTop.Title.Font.Size = 9;
            graph.Axes.DepthTop.Title.Font.SizeFloat = 9F;
            graph.Axes.Left.Automatic = false;
            graph.Axes.Left.AutomaticMaximum = false;
            graph.Axes.Left.AutomaticMinimum = false;
            graph.Axes.Left.AxisPen.Width = 1;
            graph.Axes.Left.Labels.Bevel.ColorOne = Color.FromArgb(255, 255, 255);
            graph.Axes.Left.Labels.Bevel.ColorTwo = Color.FromArgb(128, 128, 128);
            graph.Axes.Left.Labels.Bevel.StringColorOne = "FFFFFFFF";
            graph.Axes.Left.Labels.Bevel.StringColorTwo = "FF808080";
            graph.Axes.Left.Labels.Font.Name = "||ＭＳ Ｐゴシック||";
            graph.Axes.Left.Labels.Font.Size = 9;
            graph.Axes.Left.Labels.Font.SizeFloat = 9F;
            graph.Axes.Left.Labels.Separation = 1;
            graph.Axes.Left.Labels.ValueFormat = "0.#####;;0";
            graph.Axes.Left.Maximum = 100D;
            graph.Axes.Left.MaximumOffset = 1;
            graph.Axes.Left.Minimum = 0D;
            graph.Axes.Left.MinimumOffset = 1;
            graph.Axes.Left.MinorTicks.Color = Color.Black;
            graph.Axes.Left.MinorTicks.Length = 1;
            graph.Axes.Left.PositionUnits = PositionUnits.Pixels;
            graph.Axes.Left.Ticks.Color = Color.Black;
            graph.Axes.Left.Ticks.Length = 3;
            graph.Axes.Left.Title.Bevel.ColorOne = Color.FromArgb(255, 255, 255);
            graph.Axes.Left.Title.Bevel.ColorTwo = Color.FromArgb(128, 128, 128);
            graph.Axes.Left.Title.Bevel.StringColorOne = "FFFFFFFF";
            graph.Axes.Left.Title.Bevel.StringColorTwo = "FF808080";
            graph.Axes.Left.Title.Font.Name = "||ＭＳ Ｐゴシック||";
            graph.Axes.Left.Title.Font.Size = 9;
            graph.Axes.Left.Title.Font.SizeFloat = 9F;
            graph.Axes.Right.Automatic = false;
            graph.Axes.Right.AutomaticMaximum = false;
            graph.Axes.Right.AutomaticMinimum = false;
            graph.Axes.Right.AxisPen.Width = 1;
            graph.Axes.Right.Labels.Bevel.ColorOne = Color.FromArgb(255, 255, 255);
            graph.Axes.Right.Labels.Bevel.ColorTwo = Color.FromArgb(128, 128, 128);
            graph.Axes.Right.Labels.Bevel.StringColorOne = "FFFFFFFF";
            graph.Axes.Right.Labels.Bevel.StringColorTwo = "FF808080";
            graph.Axes.Right.Labels.Font.Name = "||ＭＳ Ｐゴシック||";
            graph.Axes.Right.Labels.Font.Size = 9;
            graph.Axes.Right.Labels.Font.SizeFloat = 9F;
            graph.Axes.Right.Labels.Separation = 1;
            graph.Axes.Right.Labels.ValueFormat = "0.#####;;0";
            graph.Axes.Right.Maximum = 100D;
            graph.Axes.Right.MaximumOffset = 1;
            graph.Axes.Right.Minimum = 0D;
            graph.Axes.Right.MinimumOffset = 1;
            graph.Axes.Right.MinorTicks.Color = Color.Black;
            graph.Axes.Right.MinorTicks.Length = 1;
            graph.Axes.Right.PositionUnits = PositionUnits.Pixels;
            graph.Axes.Right.RelativePosition = 1D;
            graph.Axes.Right.Ticks.Color = Color.Black;
            graph.Axes.Right.Ticks.Length = 3;
            graph.Axes.Right.Title.Bevel.ColorOne = Color.FromArgb(255, 255, 255);
            graph.Axes.Right.Title.Bevel.ColorTwo = Color.FromArgb(128, 128, 128);
            graph.Axes.Right.Title.Bevel.StringColorOne = "FFFFFFFF";
            graph.Axes.Right.Title.Bevel.StringColorTwo = "FF808080";
            graph.Axes.Right.Title.Font.Name = "||ＭＳ Ｐゴシック||";
            graph.Axes.Right.Title.Font.Size = 9;
            graph.Axes.Right.Title.Font.SizeFloat = 9F;
            graph.Axes.Right.Visible = false;
            graph.Axes.Top.Automatic = false;
            graph.Axes.Top.AutomaticMaximum = false;
            graph.Axes.Top.AutomaticMinimum = false;
            graph.Axes.Top.AxisPen.Width = 1;
            graph.Axes.Top.Labels.Bevel.ColorOne = Color.FromArgb(255, 255, 255);
            graph.Axes.Top.Labels.Bevel.ColorTwo = Color.FromArgb(128, 128, 128);
            graph.Axes.Top.Labels.Bevel.StringColorOne = "FFFFFFFF";
            graph.Axes.Top.Labels.Bevel.StringColorTwo = "FF808080";
            graph.Axes.Top.Labels.Font.Name = "||ＭＳ Ｐゴシック||";
            graph.Axes.Top.Labels.Font.Size = 9;
            graph.Axes.Top.Labels.Font.SizeFloat = 9F;
            graph.Axes.Top.Labels.Separation = 1;
            graph.Axes.Top.Labels.ValueFormat = "0.#####;;0";
            graph.Axes.Top.Maximum = 100D;
            graph.Axes.Top.MaximumOffset = 1;
            graph.Axes.Top.Minimum = 0D;
            graph.Axes.Top.MinimumOffset = 1;
            graph.Axes.Top.MinorTicks.Color = Color.Black;
            graph.Axes.Top.MinorTicks.Length = 1;
            graph.Axes.Top.PositionUnits = PositionUnits.Pixels;
            graph.Axes.Top.RelativePosition = 1D;
            graph.Axes.Top.Ticks.Color = Color.Black;
            graph.Axes.Top.Ticks.Length = 3;
            graph.Axes.Top.Title.Bevel.ColorOne = Color.FromArgb(255, 255, 255);
            graph.Axes.Top.Title.Bevel.ColorTwo = Color.FromArgb(128, 128, 128);
            graph.Axes.Top.Title.Bevel.StringColorOne = "FFFFFFFF";
            graph.Axes.Top.Title.Bevel.StringColorTwo = "FF808080";
            graph.Axes.Top.Title.Font.Name = "||ＭＳ Ｐゴシック||";
            graph.Axes.Top.Title.Font.Size = 9;
            graph.Axes.Top.Title.Font.SizeFloat = 9F;
            graph.Axes.Top.Visible = false;
            graph.BackColor = Color.Transparent;
            graph.BufferStyle = BufferStyle.OptimizedBuffer;
            graph.CanMovePosLabelToHorizon = false;
            graph.Dock = DockStyle.Fill;
            graph.Footer.Bevel.ColorOne = Color.FromArgb(255, 255, 255);
            graph.Footer.Bevel.ColorTwo = Color.FromArgb(128, 128, 128);
            graph.Footer.Bevel.StringColorOne = "FFFFFFFF";
            graph.Footer.Bevel.StringColorTwo = "FF808080";
            graph.Footer.Font.Name = "||ＭＳ Ｐゴシック||";
            graph.Header.Bevel.ColorOne = Color.FromArgb(255, 255, 255);
            graph.Header.Bevel.ColorTwo = Color.FromArgb(128, 128, 128);
            graph.Header.Bevel.StringColorOne = "FFFFFFFF";
            graph.Header.Bevel.StringColorTwo = "FF808080";
            graph.Header.Font.Brush.Color = Color.Black;
            graph.Header.Font.Name = "||ＭＳ Ｐゴシック||";
            graph.Header.Lines = new string[0];
            graph.Header.Visible = false;
            graph.Legend.Bevel.ColorOne = Color.FromArgb(255, 255, 255);
            graph.Legend.Bevel.ColorTwo = Color.FromArgb(128, 128, 128);
            graph.Legend.Bevel.StringColorOne = "FFFFFFFF";
            graph.Legend.Bevel.StringColorTwo = "FF808080";
            graph.Legend.Font.Name = "||ＭＳ Ｐゴシック||";
            graph.Legend.LegendStyle = LegendStyles.Series;
            graph.Legend.Symbol.OnSymbolDraw += new SymbolDrawEventHandler(this.Symbol_OnSymbolDraw);
            graph.Legend.Title.Bevel.ColorOne = Color.FromArgb(255, 255, 255);
            graph.Legend.Title.Bevel.ColorTwo = Color.FromArgb(128, 128, 128);
            graph.Legend.Title.Bevel.StringColorOne = "FFFFFFFF";
            graph.Legend.Title.Bevel.StringColorTwo = "FF808080";
            graph.Legend.Title.Font.Name = "||ＭＳ Ｐゴシック||";
            graph.Legend.Visible = false;
            graph.Location = new Point(2, 2);
            graph.Name = "graph";
            graph.Panel.Bevel.ColorOne = Color.FromArgb(255, 255, 255);
            graph.Panel.Bevel.ColorTwo = Color.FromArgb(128, 128, 128);
            graph.Panel.Bevel.Outer = BevelStyles.None;
            graph.Panel.Bevel.StringColorOne = "FFFFFFFF";
            graph.Panel.Bevel.StringColorTwo = "FF808080";
            graph.Panel.Brush.Color = Color.FromArgb(216, 216, 216);
            graph.Panel.Brush.Gradient.Visible = false;
            graph.Panel.MarginBottom = 6D;
            graph.Panel.MarginLeft = 6D;
            graph.Panel.MarginRight = 6D;
            graph.Panel.MarginTop = 12D;
            graph.Panel.MarginUnits = PanelMarginUnits.Pixels;
            graph.Panel.Transparent = true;
            graph.Panning.Allow = ScrollModes.None;
            graph.PosLabelBackColor = SystemColors.ControlLight;
            graph.PosLabelForeColor = SystemColors.ControlText;
            graph.PosLabelTextAlign = Way2H.Center;
            graph.ShowPosLabel = true;
            graph.Size = new Size(900, 339);
            graph.SubFooter.Bevel.ColorOne = Color.FromArgb(255, 255, 255);
            graph.SubFooter.Bevel.ColorTwo = Color.FromArgb(128, 128, 128);
            graph.SubFooter.Bevel.StringColorOne = "FFFFFFFF";
            graph.SubFooter.Bevel.StringColorTwo = "FF808080";
            graph.SubFooter.Font.Name = "||ＭＳ Ｐゴシック||";
            graph.SubHeader.Bevel.ColorOne = Color.FromArgb(255, 255, 255);
            graph.SubHeader.Bevel.ColorTwo = Color.FromArgb(128, 128, 128);
            graph.SubHeader.Bevel.StringColorOne = "FFFFFFFF";
            graph.SubHeader.Bevel.StringColorTwo = "FF808080";
            graph.SubHeader.Font.Name = "||ＭＳ Ｐゴシック||";
            graph.TabIndex = 0;
            graph.Walls.Back.Bevel.ColorOne = Color.FromArgb(255, 255, 255);
            graph.Walls.Back.Bevel.ColorTwo = Color.FromArgb(128, 128, 128);
            graph.Walls.Back.Bevel.StringColorOne = "FFFFFFFF";
            graph.Walls.Back.Bevel.StringColorTwo = "FF808080";
            graph.Walls.Back.Brush.Color = Color.White;
            graph.Walls.Back.Brush.Gradient.Visible = false;
            graph.Walls.Bottom.Bevel.ColorOne = Color.FromArgb(255, 255, 255);
            graph.Walls.Bottom.Bevel.ColorTwo = Color.FromArgb(128, 128, 128);
            graph.Walls.Bottom.Bevel.StringColorOne = "FFFFFFFF";
            graph.Walls.Bottom.Bevel.StringColorTwo = "FF808080";
            graph.Walls.Left.Bevel.ColorOne = Color.FromArgb(255, 255, 255);
            graph.Walls.Left.Bevel.ColorTwo = Color.FromArgb(128, 128, 128);
            graph.Walls.Left.Bevel.StringColorOne = "FFFFFFFF";
            graph.Walls.Left.Bevel.StringColorTwo = "FF808080";
            graph.Walls.Right.Bevel.ColorOne = Color.FromArgb(255, 255, 255);
            graph.Walls.Right.Bevel.ColorTwo = Color.FromArgb(128, 128, 128);
            graph.Walls.Right.Bevel.StringColorOne = "FFFFFFFF";
            graph.Walls.Right.Bevel.StringColorTwo = "FF808080";
            graph.Zoom.Allow = false;
            graph.Zoom.AnimatedSteps = 16;
            graph.Zoom.Brush.Color = Color.Blue;
            graph.Zoom.Brush.Visible = false;
            graph.Zoom.History = true;
            graph.Zoom.MinPixels = 4;
            graph.Zoom.Pen.Color = Color.Blue;
            graph.ClickSeries += graph_ClickSeries;
            // 
            // panel4
            // 
            panel4.Controls.Add(dgvCuttingCondition);
            panel4.Dock = DockStyle.Fill;
            panel4.Location = new Point(0, 0);
            panel4.Name = "panel4";
            panel4.Size = new Size(904, 328);
            panel4.TabIndex = 0;
            // 
            // dgvCuttingCondition
            // 
            dgvCuttingCondition.AllowUserToAddRows = false;
            dgvCuttingCondition.AllowUserToDeleteRows = false;
            dgvCuttingCondition.AllowUserToResizeRows = false;
            dataGridViewCellStyle1.BackColor = Color.FromArgb(255, 224, 192);
            dgvCuttingCondition.AlternatingRowsDefaultCellStyle = dataGridViewCellStyle1;
            dgvCuttingCondition.BorderColor = SystemColors.ControlDarkDark;
            dgvCuttingCondition.BorderStyle = BorderStyle.None;
            dgvCuttingCondition.ClipboardCopyMode = DataGridViewClipboardCopyMode.EnableWithoutHeaderText;
            dgvCuttingCondition.ColumnHeadersHeight = 30;
            dgvCuttingCondition.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.DisableResizing;
            dataGridViewCellStyle2.Alignment = DataGridViewContentAlignment.MiddleLeft;
            dataGridViewCellStyle2.BackColor = SystemColors.Window;
            dataGridViewCellStyle2.Font = new Font("MS UI Gothic", 12F, System.Drawing.FontStyle.Regular, GraphicsUnit.Point, 128);
            dataGridViewCellStyle2.ForeColor = SystemColors.ControlText;
            dataGridViewCellStyle2.SelectionBackColor = SystemColors.Highlight;
            dataGridViewCellStyle2.SelectionForeColor = SystemColors.HighlightText;
            dataGridViewCellStyle2.WrapMode = DataGridViewTriState.True;
            dgvCuttingCondition.DefaultCellStyle = dataGridViewCellStyle2;
            dgvCuttingCondition.Dock = DockStyle.Fill;
            dgvCuttingCondition.DoubleBuffered = true;
            dgvCuttingCondition.HideSelection = false;
            dgvCuttingCondition.Location = new Point(0, 0);
            dgvCuttingCondition.Margin = new Padding(4);
            dgvCuttingCondition.MultiSelect = false;
            dgvCuttingCondition.Name = "dgvCuttingCondition";
            dgvCuttingCondition.ReadOnlyCellSkip = false;
            dgvCuttingCondition.RowHeadersVisible = false;
            dgvCuttingCondition.RowHeadersWidthSizeMode = DataGridViewRowHeadersWidthSizeMode.DisableResizing;
            dgvCuttingCondition.RowTemplate.Height = 30;
            dgvCuttingCondition.RowTemplate.ReadOnly = true;
            dgvCuttingCondition.RowTemplate.Resizable = DataGridViewTriState.False;
            dgvCuttingCondition.SelectionMode = DataGridViewSelectionMode.FullRowSelect;
            dgvCuttingCondition.Size = new Size(904, 328);
            dgvCuttingCondition.TabIndex = 5;
            dgvCuttingCondition.TabStop = false;
            dgvCuttingCondition.UseEditMenu = false;
            dgvCuttingCondition.VisualStyle = DataGridViewVisualStyle.Standard;
            dgvCuttingCondition.CellMouseDoubleClick += dgvCuttingCondition_CellMouseDoubleClick;
            // 
            // panel5
            // 
            panel5.AutoSize = true;
            panel5.AutoSizeMode = AutoSizeMode.GrowAndShrink;
            panel5.Controls.Add(linerPanel3);
            panel5.Controls.Add(lblWorkPartsNo);
            panel5.Controls.Add(caption3);
            panel5.Controls.Add(linerPanel4);
            panel5.Controls.Add(linerPanel8);
            panel5.Controls.Add(linerPanel2);
            panel5.Controls.Add(caption4);
            panel5.Dock = DockStyle.Top;
            panel5.Location = new Point(6, 92);
            panel5.Name = "panel5";
            panel5.Size = new Size(338, 170);
            panel5.TabIndex = 15;
            // 
            // linerPanel3
            // 
            linerPanel3.Controls.Add(btnWorkPartsNoList);
            linerPanel3.Dock = DockStyle.Top;
            linerPanel3.Location = new Point(0, 140);
            linerPanel3.Name = "linerPanel3";
            linerPanel3.Padding = new Padding(10, 0, 0, 0);
            linerPanel3.Size = new Size(338, 30);
            linerPanel3.TabIndex = 6;
            linerPanel3.UnderlineColor = SystemColors.ControlDark;
            linerPanel3.UnderlineVisible = false;
            // 
            // btnWorkPartsNoList
            // 
            btnWorkPartsNoList.BackgroundImage = (System.Drawing.Image)resources.GetObject("btnWorkPartsNoList.BackgroundImage");
            btnWorkPartsNoList.BackgroundImageLayout = ImageLayout.Stretch;
            btnWorkPartsNoList.BackgroundSize = 0;
            btnWorkPartsNoList.DisabledImage = null;
            btnWorkPartsNoList.EnabledImage = null;
            btnWorkPartsNoList.FillColor = Color.Transparent;
            btnWorkPartsNoList.FillColor2 = Color.Transparent;
            btnWorkPartsNoList.FlatAppearance.BorderSize = 0;
            linerPanel3.SetHorizontalDock(btnWorkPartsNoList, LinerPanelHorizontalDock.Right);
            btnWorkPartsNoList.Location = new Point(198, 0);
            btnWorkPartsNoList.Margin = new Padding(0);
            btnWorkPartsNoList.Name = "btnWorkPartsNoList";
            btnWorkPartsNoList.Size = new Size(140, 30);
            btnWorkPartsNoList.Style = ButtonStyle.Normal;
            btnWorkPartsNoList.TabIndex = 0;
            btnWorkPartsNoList.Text = "||品番選択||";
            btnWorkPartsNoList.UseVisualStyleBackColor = true;
            linerPanel3.SetVerticalDock(btnWorkPartsNoList, LinerPanelVerticalDock.Top);
            btnWorkPartsNoList.Click += btnWorkPartsNoList_Click;
            // 
            // lblWorkPartsNo
            // 
            lblWorkPartsNo.Dock = DockStyle.Top;
            lblWorkPartsNo.Location = new Point(0, 110);
            lblWorkPartsNo.Name = "lblWorkPartsNo";
            lblWorkPartsNo.Padding = new Padding(10, 0, 0, 0);
            lblWorkPartsNo.Size = new Size(338, 30);
            lblWorkPartsNo.TabIndex = 1;
            lblWorkPartsNo.TextAlign = ContentAlignment.MiddleLeft;
            // 
            // caption3
            // 
            caption3.CaptionBackColor = SystemColors.AppWorkspace;
            caption3.Dock = DockStyle.Top;
            caption3.Location = new Point(0, 84);
            caption3.Name = "caption3";
            caption3.Size = new Size(338, 26);
            caption3.Style = CaptionStyle.Normal;
            caption3.TabIndex = 3;
            caption3.TabStop = false;
            caption3.Text = "||対象品番||";
            // 
            // linerPanel4
            // 
            linerPanel4.AutoSize = true;
            linerPanel4.AutoSizeMode = AutoSizeMode.GrowAndShrink;
            linerPanel4.Controls.Add(dtpEnd);
            linerPanel4.Dock = DockStyle.Top;
            linerPanel4.Location = new Point(0, 62);
            linerPanel4.Name = "linerPanel4";
            linerPanel4.Padding = new Padding(10, 0, 0, 0);
            linerPanel4.Size = new Size(338, 22);
            linerPanel4.TabIndex = 16;
            linerPanel4.UnderlineColor = SystemColors.ControlDark;
            linerPanel4.UnderlineVisible = false;
            // 
            // dtpEnd
            // 
            dtpEnd.Format = DateTimePickerFormat.Short;
            linerPanel4.SetHorizontalDock(dtpEnd, LinerPanelHorizontalDock.Fill);
            dtpEnd.Location = new Point(10, 0);
            dtpEnd.Margin = new Padding(0);
            dtpEnd.Name = "dtpEnd";
            dtpEnd.Size = new Size(328, 22);
            dtpEnd.TabIndex = 10;
            linerPanel4.SetVerticalDock(dtpEnd, LinerPanelVerticalDock.Center);
            dtpEnd.ValueChanged += ctrl_Change;
            // 
            // linerPanel8
            // 
            linerPanel8.AutoSize = true;
            linerPanel8.AutoSizeMode = AutoSizeMode.GrowAndShrink;
            linerPanel8.Controls.Add(picDate);
            linerPanel8.Dock = DockStyle.Top;
            linerPanel8.Location = new Point(0, 48);
            linerPanel8.Margin = new Padding(0);
            linerPanel8.Name = "linerPanel8";
            linerPanel8.Padding = new Padding(10, 0, 0, 0);
            linerPanel8.Size = new Size(338, 14);
            linerPanel8.TabIndex = 50;
            linerPanel8.UnderlineColor = SystemColors.ControlDark;
            linerPanel8.UnderlineVisible = false;
            // 
            // picDate
            // 
            picDate.DarkModeImageInvert = true;
            linerPanel8.SetHorizontalDock(picDate, LinerPanelHorizontalDock.Center);
            picDate.Image = Resources.ArrowBottom14B;
            picDate.Location = new Point(167, 0);
            picDate.Margin = new Padding(0);
            picDate.Name = "picDate";
            picDate.Size = new Size(14, 14);
            picDate.SizeMode = PictureBoxSizeMode.AutoSize;
            picDate.TabIndex = 4;
            picDate.TabStop = false;
            linerPanel8.SetVerticalDock(picDate, LinerPanelVerticalDock.Center);
            // 
            // linerPanel2
            // 
            linerPanel2.AutoSize = true;
            linerPanel2.AutoSizeMode = AutoSizeMode.GrowAndShrink;
            linerPanel2.Controls.Add(dtpStart);
            linerPanel2.Dock = DockStyle.Top;
            linerPanel2.Location = new Point(0, 26);
            linerPanel2.Name = "linerPanel2";
            linerPanel2.Padding = new Padding(10, 0, 0, 0);
            linerPanel2.Size = new Size(338, 22);
            linerPanel2.TabIndex = 5;
            linerPanel2.UnderlineColor = SystemColors.ControlDark;
            linerPanel2.UnderlineVisible = false;
            // 
            // dtpStart
            // 
            dtpStart.Format = DateTimePickerFormat.Short;
            linerPanel2.SetHorizontalDock(dtpStart, LinerPanelHorizontalDock.Fill);
            dtpStart.Location = new Point(10, 0);
            dtpStart.Margin = new Padding(0);
            dtpStart.Name = "dtpStart";
            dtpStart.Size = new Size(328, 22);
            dtpStart.TabIndex = 8;
            linerPanel2.SetVerticalDock(dtpStart, LinerPanelVerticalDock.Center);
            dtpStart.ValueChanged += ctrl_Change;
            // 
            // caption4
            // 
            caption4.CaptionBackColor = SystemColors.AppWorkspace;
            caption4.Dock = DockStyle.Top;
            caption4.Location = new Point(0, 0);
            caption4.Name = "caption4";
            caption4.Size = new Size(338, 26);
            caption4.Style = CaptionStyle.Normal;
            caption4.TabIndex = 4;
            caption4.TabStop = false;
            caption4.Text = "||対象期間||";
            // 
            // pnlMcSelect
            // 
            pnlMcSelect.Controls.Add(btnMcSelect);
            pnlMcSelect.Dock = DockStyle.Top;
            pnlMcSelect.Location = new Point(6, 62);
            pnlMcSelect.Margin = new Padding(4);
            pnlMcSelect.Name = "pnlMcSelect";
            pnlMcSelect.Padding = new Padding(10, 0, 0, 0);
            pnlMcSelect.Size = new Size(338, 30);
            pnlMcSelect.TabIndex = 14;
            pnlMcSelect.Visible = false;
            // 
            // btnMcSelect
            // 
            btnMcSelect.BackgroundImage = (System.Drawing.Image)resources.GetObject("btnMcSelect.BackgroundImage");
            btnMcSelect.BackgroundImageLayout = ImageLayout.Stretch;
            btnMcSelect.BackgroundSize = 0;
            btnMcSelect.DisabledImage = null;
            btnMcSelect.Dock = DockStyle.Right;
            btnMcSelect.EnabledImage = null;
            btnMcSelect.FillColor = Color.Transparent;
            btnMcSelect.FillColor2 = Color.Transparent;
            btnMcSelect.FlatAppearance.BorderSize = 0;
            btnMcSelect.Location = new Point(198, 0);
            btnMcSelect.Margin = new Padding(4);
            btnMcSelect.Name = "btnMcSelect";
            btnMcSelect.Size = new Size(140, 30);
            btnMcSelect.Style = ButtonStyle.Normal;
            btnMcSelect.TabIndex = 0;
            btnMcSelect.Text = "||設備選択||";
            btnMcSelect.UseVisualStyleBackColor = true;
            btnMcSelect.Click += btnMcSelect_Click;
            // 
            // labelSelectedMc
            // 
            labelSelectedMc.Dock = DockStyle.Top;
            labelSelectedMc.Location = new Point(6, 32);
            labelSelectedMc.Margin = new Padding(4, 0, 4, 0);
            labelSelectedMc.Name = "labelSelectedMc";
            labelSelectedMc.Padding = new Padding(10, 0, 0, 0);
            labelSelectedMc.Size = new Size(338, 30);
            labelSelectedMc.TabIndex = 3;
            labelSelectedMc.Text = "||選択設備名||";
            labelSelectedMc.TextAlign = ContentAlignment.MiddleLeft;
            labelSelectedMc.DoubleClick += labelSelectedMc_DoubleClick;
            // 
            // pnlMcLabel
            // 
            pnlMcLabel.Controls.Add(pnlMcPadding1);
            pnlMcLabel.Controls.Add(chkNcSearch);
            pnlMcLabel.Dock = DockStyle.Top;
            pnlMcLabel.Location = new Point(6, 6);
            pnlMcLabel.Margin = new Padding(4);
            pnlMcLabel.Name = "pnlMcLabel";
            pnlMcLabel.Size = new Size(338, 26);
            pnlMcLabel.TabIndex = 12;
            // 
            // pnlMcPadding1
            // 
            pnlMcPadding1.AutoScrollControlIntoView = true;
            pnlMcPadding1.BackColor = Color.Transparent;
            pnlMcPadding1.BorderColor = Color.Black;
            pnlMcPadding1.BorderStyle = System.Drawing.Drawing2D.DashStyle.Solid;
            pnlMcPadding1.BorderWidth = 0;
            pnlMcPadding1.Curvature = 0;
            pnlMcPadding1.Cutting = 0;
            pnlMcPadding1.Dock = DockStyle.Fill;
            pnlMcPadding1.FillColor = Color.Transparent;
            pnlMcPadding1.FillColor2 = Color.Transparent;
            pnlMcPadding1.FillColor2Position = 0.5F;
            pnlMcPadding1.FillColor3 = Color.Empty;
            pnlMcPadding1.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal;
            pnlMcPadding1.Location = new Point(78, 0);
            pnlMcPadding1.Margin = new Padding(4);
            pnlMcPadding1.MouseDownBackColor = Color.Empty;
            pnlMcPadding1.MouseOverBackColor = Color.Empty;
            pnlMcPadding1.MouseWheelEnabled = true;
            pnlMcPadding1.Name = "pnlMcPadding1";
            pnlMcPadding1.SeparatorColor = SystemColors.ControlDark;
            pnlMcPadding1.SeparatorWidth = 1;
            pnlMcPadding1.ShowHSeparator = true;
            pnlMcPadding1.ShowVSeparator = false;
            pnlMcPadding1.Size = new Size(260, 26);
            pnlMcPadding1.TabIndex = 4;
            pnlMcPadding1.UseCurvatureLeftBottom = true;
            pnlMcPadding1.UseCurvatureLeftTop = true;
            pnlMcPadding1.UseCurvatureRightBottom = true;
            pnlMcPadding1.UseCurvatureRightTop = true;
            pnlMcPadding1.UseCuttingLeftBottom = true;
            pnlMcPadding1.UseCuttingLeftTop = true;
            pnlMcPadding1.UseCuttingRightBottom = true;
            pnlMcPadding1.UseCuttingRightTop = true;
            // 
            // chkNcSearch
            // 
            chkNcSearch.AutoSize = true;
            chkNcSearch.BackgroundImage = (System.Drawing.Image)resources.GetObject("chkNcSearch.BackgroundImage");
            chkNcSearch.BackgroundImageLayout = ImageLayout.Stretch;
            chkNcSearch.Dock = DockStyle.Left;
            chkNcSearch.FillColor = Color.Transparent;
            chkNcSearch.FillColor2 = Color.Transparent;
            chkNcSearch.Location = new Point(0, 0);
            chkNcSearch.Margin = new Padding(4);
            chkNcSearch.Name = "chkNcSearch";
            chkNcSearch.Padding = new Padding(6, 0, 0, 0);
            chkNcSearch.PressColorRate = 80;
            chkNcSearch.Size = new Size(78, 26);
            chkNcSearch.Style = ButtonStyle.Normal;
            chkNcSearch.TabIndex = 1;
            chkNcSearch.Text = "||設備||";
            chkNcSearch.UseVisualStyleBackColor = true;
            chkNcSearch.CheckedChanged += chkNcSearch_CheckedChanged;
            // 
            // btnRefleshGraph
            // 
            btnRefleshGraph.BackColor = Color.Transparent;
            btnRefleshGraph.BackgroundImage = (System.Drawing.Image)resources.GetObject("btnRefleshGraph.BackgroundImage");
            btnRefleshGraph.BackgroundImageLayout = ImageLayout.Stretch;
            btnRefleshGraph.Font = new Font("Meiryo UI", 12F, System.Drawing.FontStyle.Regular, GraphicsUnit.Point, 128);
            linerPanel1.SetHorizontalDock(btnRefleshGraph, LinerPanelHorizontalDock.Center);
            btnRefleshGraph.Image = Resources.Graph24;
            btnRefleshGraph.Location = new Point(85, 5);
            btnRefleshGraph.Name = "btnRefleshGraph";
            btnRefleshGraph.Size = new Size(180, 50);
            btnRefleshGraph.TabIndex = 2;
            btnRefleshGraph.Text = "||グラフ表示||";
            linerPanel1.SetVerticalDock(btnRefleshGraph, LinerPanelVerticalDock.Center);
            btnRefleshGraph.Click += btnRefleshGraph_Click;
            // 
            // editor
            // 
            editor.ConfigToCtl += editor_ConfigToCtl;
            editor.CtlToConfig += editor_CtlToConfig;
            editor.Validate += editor_Validate;
            // 
            // linerPanel1
            // 
            linerPanel1.Controls.Add(btnRefleshGraph);
            linerPanel1.Dock = DockStyle.Fill;
            linerPanel1.Location = new Point(0, 0);
            linerPanel1.Name = "linerPanel1";
            linerPanel1.Size = new Size(350, 60);
            linerPanel1.TabIndex = 3;
            linerPanel1.UnderlineColor = SystemColors.ControlDark;
            linerPanel1.UnderlineVisible = false;
            // 
            // NeckProcessSearchForm
            // 
            AutoScaleMode = AutoScaleMode.None;
            AutoScroll = true;
            ClientSize = new Size(1264, 681);
            ConfigPanelWidth = 350;
            Icon = (System.Drawing.Icon)resources.GetObject("$this.Icon");
            Name = "NeckProcessSearchForm";
            ShowIcon = false;
            Text = "||ネック工程検索||";
            ToolPanelVisible = false;
            FormClosed += NeckProcessSearchForm_FormClosed;
            Load += NeckProcessSearchForm_Load;
            pnlConfig.ResumeLayout(false);
            pnlConfig.PerformLayout();
            pnlMain.ResumeLayout(false);
            pnlConfigTool.ResumeLayout(false);
            splitContainer1.Panel1.ResumeLayout(false);
            splitContainer1.Panel2.ResumeLayout(false);
            ((ISupportInitialize)splitContainer1).EndInit();
            splitContainer1.ResumeLayout(false);
            panel3.ResumeLayout(false);
            panel4.ResumeLayout(false);
            ((ISupportInitialize)dgvCuttingCondition).EndInit();
            panel5.ResumeLayout(false);
            panel5.PerformLayout();
            linerPanel3.ResumeLayout(false);
            linerPanel4.ResumeLayout(false);
            linerPanel8.ResumeLayout(false);
            linerPanel8.PerformLayout();
            ((ISupportInitialize)picDate).EndInit();
            linerPanel2.ResumeLayout(false);
            pnlMcSelect.ResumeLayout(false);
            pnlMcLabel.ResumeLayout(false);
            pnlMcLabel.PerformLayout();
            linerPanel1.ResumeLayout(false);
            ResumeLayout(false);
        }

        /// <summary>
        /// Statistics for one process name's kept cycle times; Min ≤ Average ≤ Max.
        /// </summary>
        private class NeckData
        {
            internal double Average { get; set; }

            internal double Max { get; set; }

            internal double Min { get; set; }
        }
    }
}
