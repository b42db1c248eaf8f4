using System;
using System.Collections.Generic;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using Steema.TeeChart;
using Steema.TeeChart.Styles;
using Ralvero.Common.Data;
using Ralvero.Common.UI;
using Ralvero.VALVARIO.KMLib;
using Ralvero.VALVARIO.KMLib.Operation;
using Ralvero.VALVARIO.KMLib.TimeChartFuncs;
using Ralvero.VALVARIO.KMLib.Work;
using Ralvero.VALVARIO.KMV.CutResults;

namespace Ralvero.VALVARIO.KMV.Controls
{
    /// <summary>
    /// The time chart: one row per machine, path and day, with the operation states as coloured bars over the
    /// 24 hours; a click on a row shows its runs below (a click there opens the run's cut result), and the pies
    /// on the right show how long how many machines stood still at once each day.
    /// </summary>
    public partial class TimeChartView
    {
        private const int RowPixels = 28;

        public TimeChartView()
        {
            InitializeComponent();
            if (Program.IsDesignMode) return;

            KMLib.Controls.Gui.Init(this);
            graph.Legend.Visible = false;
            graph.XAxis.SetMinMax(0, 24);
            graph.XAxis.Increment = 1;
            graph.XAxis.Labels.Style = AxisLabelStyle.Value;
            graph.YAxis.Labels.Style = AxisLabelStyle.Text;
            graph.Panel.MarginLeft = 12;
            graph.YAxis.Inverted = true;
            subGraph.Legend.Visible = false;
            subGraph.XAxis.Labels.DateTimeFormat = "yyyy/MM/dd HH:mm:ss";

            lblPrgNo.Text = ResStr(1);
            btnBandEdit.Text = ResStr(2);
            tsmTimeChart.Text = ResStr(3);
            tsmOutputImage.Text = ResStr(4);
            tsmOutputCutResult.Text = ResStr(5);
            tsmOutputSensorDataExcel.Text = ResStr(6);
        }

        /// <summary>Whether the chart has been drawn (resizing only re-fits a drawn chart).</summary>
        public bool DoDraw { get; set; }

        /// <summary>The start of the day the lower chart shows (its axis counts days from it).</summary>
        public DateTime SubGraphMinDt { get; set; }

        public override ContextMenuStrip FileOutputMenu => cmsOutput;

        private TimeChartRowInfo SubGraphInfo { get; set; } = new TimeChartRowInfo();

        /// <summary>The runs (program execution) of the row shown below.</summary>
        private List<Operation> SubOperations { get; set; } = new List<Operation>();

        private int SubGraphPathIndex => SubGraphInfo.PathNo;

        /// <summary>The operations of the machines, by machine id.</summary>
        private Dictionary<string, McOperations> OperationsDic { get; } = new Dictionary<string, McOperations>();

        /// <summary>The rows drawn, top to bottom (after the process filter).</summary>
        private List<TimeChartRowInfo> VisibleInfos { get; } = new List<TimeChartRowInfo>();

        /// <summary>The row of each chart line (line index = index here).</summary>
        private List<TimeChartRowInfo> IndexInfos => VisibleInfos;

        /// <summary>The error stops of the machines, by machine id.</summary>
        private Dictionary<string, List<Operation>> InfoMcErrors { get; } = new Dictionary<string, List<Operation>>();

        private Dictionary<DateTime, Control> DateConcurrentStopLines { get; } = new Dictionary<DateTime, Control>();
        private Dictionary<DateTime, TChartEx> DateConcurrentStopPieCharts { get; } = new Dictionary<DateTime, TChartEx>();
        private Dictionary<TimeChartRowInfo, GraphVisible> RowVisibles { get; } = new Dictionary<TimeChartRowInfo, GraphVisible>();

        private static string ResStr(int no) => Program.ResStr.Get(nameof(TimeChartView), no);

        public override void Draw() => Skin.Progress(ResStr(30), () => DrawGraph(false, true));

        public override void Redraw() => DrawGraph(false, true);

        private void DrawGraph(bool keepData) => DrawGraph(keepData, false);

        /// <summary>Draws the chart (keepData: with the operations already read; reload: read them again).</summary>
        private void DrawGraph(bool keepData, bool reload)
        {
            if (keepData == false || OperationsDic.Count == 0)
            {
                ReadOperations(reload);
                SetProcessNames();
            }
            var process = cboPrgNo.SelectedItem<string>() ?? "-";
            VisibleInfos.Clear();
            foreach (var kv in RowVisibles)
            {
                kv.Value.PrgNoRefine = process == "-" || kv.Key.Operations.Any(x => x.GetProcessStr(true).ReplaceCRLF(":") == process);
                if (kv.Value.Visible) VisibleInfos.Add(kv.Key);
            }

            graph.Series.Clear();
            // The bands in use, behind the operations (one that ends before it starts runs over midnight).
            foreach (var band in graph.Tools.OfType<Steema.TeeChart.Tools.ColorBand>().ToList()) graph.Tools.Remove(band);
            foreach (var item in Program.EditedConfig.TimeChartBand.Items.Where(x => x.Use))
            {
                var spans = item.EndTime < item.StartTime ? new[] { (item.StartTime, 1.Day()), (0.Day(), item.EndTime) } : new[] { (item.StartTime, item.EndTime) };
                foreach (var (start, end) in spans)
                {
                    var band = new Steema.TeeChart.Tools.ColorBand { Axis = graph.XAxis, Start = start.TotalHours, End = end.TotalHours, DrawBehind = true };
                    band.Brush.Color = item.Color;
                    graph.Tools.Add(band);
                }
            }
            var labels = new List<string>();
            for (var i = 0; i < VisibleInfos.Count; i++)
            {
                var row = VisibleInfos[i];
                labels.Add($"{row.McInfo?.Name} P{row.PathNo + 1} {row.Date:MM/dd}");
                foreach (var op in row.Operations)
                {
                    var shape = graph.AddShape((op.BeginDate - row.Date).TotalHours, i - 0.4, (op.EndDate - row.Date).TotalHours, i + 0.4,
                        KMLib.Controls.Gui.GetBarGraphColor((int)op.Type));
                    shape.ShowInLegend = false;
                    shape.Pen.Visible = false;
                    shape.Tag = new TimeChartOpeInfo { IndexInfo = new GraphIndexInfo { SeriesIndex = i }, Operation = op };
                }
            }
            var rowLine = graph.AddLineSeries(labels.Select(_ => 0d).ToList(), Enumerable.Range(0, labels.Count).Select(x => (double)x).ToList(), Color.Transparent);
            rowLine.Labels.Clear();
            rowLine.Labels.AddRange(labels);
            rowLine.ShowInLegend = false;

            DoDraw = true;
            SetBarsHeightFromGraphSize();
            SetBarText(graph);
            DrawPieCharts();
            subGraph.Visible = false;
            graph.Refresh();
        }

        /// <summary>Reads the operations of the shown machines and makes the rows (machine, path, day).</summary>
        private void ReadOperations(bool reload)
        {
            var ops = Seq.GetOperations(reload);
            OperationsDic.Clear();
            InfoMcErrors.Clear();
            RowVisibles.Clear();
            foreach (var mc in Config.GetTargetMcs())
            {
                var mine = ops.Where(x => x.McInfo?.McId == mc.McId).ToList();
                var mcOps = McOperations.From(mc, mine);
                OperationsDic[mc.McId] = mcOps;
                InfoMcErrors[mc.McId] = mine.Where(x => x.Type == OperationType.ErrorStop || x.Type == OperationType.ContinuousError).ToList();
                var paths = mcOps.PathItems.Keys.DefaultIfEmpty(0).OrderBy(x => x).ToList();
                foreach (var path in paths)
                {
                    for (var day = Config.BeginDate.Date; day <= Config.EndDate; day = day.AddDays(1))
                    {
                        var dayOps = mcOps.PathItems.TryGetValue(path, out var days) && days.TryGetValue(day, out var list) ? list : new List<Operation>();
                        RowVisibles[new TimeChartRowInfo { McInfo = mc, PathNo = path, Date = day, Operations = dayOps }] = new GraphVisible { Checked = true, PrgNoRefine = true };
                    }
                }
            }
        }

        /// <summary>Fits the rows to the chart's height (a fixed height per row; the rest scrolls).</summary>
        private void SetBarsHeightFromGraphSize()
        {
            if (DoDraw == false) return;
            var rows = Math.Max(1, graph.Height / RowPixels);
            graph.YAxis.SetMinMax(-0.5, Math.Max(rows, VisibleInfos.Count) - 0.5);
        }

        /// <summary>Writes the program name into the bars wide enough for it.</summary>
        private void SetBarText(TChartEx chart)
        {
            if (DoDraw == false) return;
            using (var g = chart.CreateGraphics())
            {
                foreach (var shape in chart.Series.OfType<Shape>())
                {
                    var info = shape.Tag as TimeChartOpeInfo;
                    if (info == null) continue;
                    var width = Math.Abs(chart.XAxis.CalcPosValue(shape.X1) - chart.XAxis.CalcPosValue(shape.X0));
                    var text = info.Operation.PrgName;
                    shape.Text = new[] { text.Length > 0 && g.MeasureString(text, Font).Width < width ? text : "" };
                }
            }
        }

        private void cboPrgNo_SelectedIndexChanged(object sender, EventArgs e)
        {
            if (DoDraw) DrawGraph(true);
        }

        /// <summary>A click on a bar shows the row's runs in the lower chart.</summary>
        private void graph_ClickSeries(object sender, Series s, int valueIndex, MouseEventArgs e)
        {
            if (s.Tag is TimeChartOpeInfo info && VisibleInfos.ContainsIndex(info.IndexInfo.SeriesIndex))
            {
                DrawSubGraph(VisibleInfos[info.IndexInfo.SeriesIndex]);
            }
        }

        private void DrawSubGraph(TimeChartRowInfo row)
        {
            SubGraphInfo = row;
            SubGraphMinDt = row.Date;
            SubOperations = row.Operations.Where(x => x.Type.IsPrgExec(true)).OrderBy(x => x.BeginDate).ToList();
            subGraph.Series.Clear();
            foreach (var op in row.Operations)
            {
                var shape = subGraph.AddShape(op.BeginDate.ToOADate(), 0, op.EndDate.ToOADate(), 1, KMLib.Controls.Gui.GetBarGraphColor((int)op.Type));
                shape.ShowInLegend = false;
                shape.Text = new[] { op.PrgName };
            }
            if (row.Operations.Count == 0) subGraph.AddDummySeries();
            subGraph.Header.Text = $"{row.McInfo?.Name} P{row.PathNo + 1} {row.Date:yyyy/MM/dd}";
            subGraph.Visible = true;
            subGraph.Refresh();
        }

        /// <summary>A run of the target machine in the shown period (what the batch output starts from).</summary>
        private CutResult GetFirstCutResult()
        {
            var ret = new CutResult(Result);
            ret.BeginDate = SubOperations.FirstOrDefault()?.CutBeginDate ?? Config.BeginDate;
            return ret;
        }

        /// <summary>Writes the runs of the shown machines that started in the days and hours to the folder.</summary>
        private void OutputCutResults(DateTime beginDate, DateTime endDate, TimeSpan beginTime, TimeSpan endTime, string savePath, double interval)
        {
            var runs = OperationsDic.Values
                .SelectMany(mc => mc.PathItems.SelectMany(p => p.Value.Values.SelectMany(x => x))
                    .Where(x => x.Type.IsPrgExec(true))
                    .Select(x => (mc.McInfo, x.PathNo, x.CutBeginDate)))
                .Distinct()
                .Where(x => x.CutBeginDate.Date >= beginDate.Date && x.CutBeginDate.Date <= endDate.Date
                            && x.CutBeginDate.TimeOfDay >= beginTime && x.CutBeginDate.TimeOfDay <= endTime)
                .OrderBy(x => x.CutBeginDate)
                .Select(x => ((MachineInfo)x.McInfo, x.PathNo, x.CutBeginDate))
                .ToList();
            if (runs.Count == 0)
            {
                Toast.Show(ResStr(33));
                return;
            }
            Toast.Show(CutResultExcels.Write(savePath, interval, runs) ? ResStr(34) : ResStr(35));
        }

        private void MakeImageFile() => LoadResultOutput.OutputGraphImageFile(this, this, graph);

        /// <summary>The pies of each day: how long how many of the machines stood still at once.</summary>
        private void DrawPieCharts()
        {
            pnlPieChartScroll.Controls.Clear();
            DateConcurrentStopLines.Clear();
            DateConcurrentStopPieCharts.Clear();
            foreach (var day in VisibleInfos.Select(x => x.Date).Distinct().OrderBy(x => x))
            {
                var stops = VisibleInfos.Where(x => x.Date == day).SelectMany(x => x.Operations).Where(x => x.Type.IsStop()).ToList();
                UpdatePieChart(day, ConcurrentTimes(stops));
            }
        }

        /// <summary>The spans of the day split where the number of overlapping stops changes (spans without a stop left out).</summary>
        private static List<OperationConcurrentTime> ConcurrentTimes(List<Operation> stops)
        {
            var ret = new List<OperationConcurrentTime>();
            var times = stops.SelectMany(x => new[] { x.BeginDate, x.EndDate }).Distinct().OrderBy(x => x).ToList();
            for (var i = 0; i + 1 < times.Count; i++)
            {
                var n = stops.Count(x => x.BeginDate <= times[i] && times[i + 1] <= x.EndDate);
                if (n > 0) ret.Add(new OperationConcurrentTime(stops[0], times[i], times[i + 1], n));
            }
            return ret;
        }

        private TChartEx MakeTChart()
            => new TChartEx { Width = 200, Height = 200 };

        private Pie MakePie() => new Pie { ShowInLegend = true };

        private Control MakeLine()
            => new Label { Width = 200, Height = 24, BorderStyle = BorderStyle.None, TextAlign = ContentAlignment.BottomLeft, Text = "" };
    }
}
