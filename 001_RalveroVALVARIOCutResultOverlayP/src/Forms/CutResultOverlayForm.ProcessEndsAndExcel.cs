/*
 * Configures the main overlay chart and a secondary time-value chart, builds the list of process
 * ends, chooses which of them to draw, exports the drawn trends to Excel, writes a share
 * configuration, and handles series highlighting and visibility. RefreshProcessEnds fills
 * ProcessEnds sorted newest first. LoadDraw, the share-file writer, the row double-click handler
 * and the list control's check boxes all address that list by position, so indexes are only valid
 * against the latest refresh. Series are keyed by the DateTime in their Tag, which links
 * HighlightDate, the legend order and SeriesVisibleSet. UI work in LoadDraw goes through
 * FormInvoke.
 */
using OfficeOpenXml;
using Steema.TeeChart;
using Steema.TeeChart.Tools;
using Steema.TeeChart.Styles;
using System;
using System.Collections.Generic;
using System.Data;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Linq;
using System.Windows.Forms;
using Ralvero.Common.UI;
using GalleVio;
using GalleVio.AzureDb;
using GalleVio.AzureDb.SearchConditions;
using Ralvero.Common.Data;
using Ralvero.Common.Data.EPPlus;
using Ralvero.VALVARIO.KMV.DataShareFuncs.ShareConfigs;
using Ralvero.VALVARIO.KMV;
using Ralvero.VALVARIO.KMLib;
using Ralvero.VALVARIO.KMLib.Controls;
using Ralvero.VALVARIO.ViewerPluginBase;
using Ralvero.VALVARIO.KMLib.Work;
using Ralvero.VALVARIO.KMLib.Mc;
using Ralvero;
using Ralvero.VALVARIO.KMLib.Forms;
using Ralvero.VALVARIO.KMLib.ShareConfigs;
using Ralvero.VALVARIO.KMLib.Operation;
using Ralvero.VALVARIO.CutResultOverlayPlugin.Models;
using Program = Ralvero.VALVARIO.ViewerPluginBase.Program;

namespace Ralvero.VALVARIO.CutResultOverlayPlugin.Forms
{
    public sealed partial class CutResultOverlayForm : MdiChildFormBase, IUserOperationInfo
    {
        /// <summary>
        /// Sets up the main chart, then calls TimeGraphInit for the time-value chart. X is time
        /// shown as HH:mm:ss with a one-second increment converted by ToDblForTChart. Both axes get
        /// 0..100 bounds but are then switched to Automatic, so those bounds hold only until
        /// auto-scaling. SetLimitMin keeps X, Y and Y2 from going below 0.
        /// </summary>
        private void GraphInit()
        {
            // A dummy series is added only when the chart has none, so repeated calls do not stack
            // dummies.
            if (graph.Series.Count == 0)
            {
                graph.AddDummySeries();
            }
            graph.XAxis.Title.Visible = true;
            graph.XAxis.Title.Text = ResStr(44);
            graph.XAxis.Visible = true;
            graph.XAxis.Labels.Visible = true;
            graph.XAxis.Minimum = 0;
            graph.XAxis.Maximum = 100;
            graph.XAxis.Labels.DateTimeFormat = "HH:mm:ss";
            graph.XAxis.Increment = TimeSpan.FromSeconds(1).ToDblForTChart();
            graph.XAxis.Automatic = true;
            graph.YAxis.Title.Text = ResStr(45);
            graph.YAxis.Minimum = 0;
            graph.YAxis.Maximum = 100;
            graph.YAxis.MaximumOffset = 28;
            graph.YAxis.Automatic = true;
            graph.Zoom.SetParam();
            graph.Panel.MarginBottom = 0;
            graph.YAxis.SetLimitMin(0);
            graph.Y2Axis.SetLimitMin(0);
            graph.XAxis.SetLimitMin(0);
            graph.Legend.Visible = false;
            graph.Legend.Font.Size = 10;
            graph.Legend.Color = graph.BackColor;
            graph.Legend.Shadow.Width = 0;
            graph.Legend.Shadow.Height = 0;
            graph.Legend.ColumnWidthAuto = true;
            graph.Legend.Pen.Visible = false;
            // TimeValueCursor is kept in a field and moved later by SetCurrentMSecForTimeValue. It
            // cannot be dragged, and its pen stays hidden until a non-negative time is set.
            TimeValueCursor = graph.XAxis.AddLineTool(-1, Color.Red);
            TimeValueCursor.AllowDrag = false;
            TimeValueCursor.Pen.Width = 3;
            TimeValueCursor.Pen.Visible = false;
            TimeValueCursor.DrawBehind = false;
            legendView.ForeColor = Gui.TextColor;
            legendView.Font = legendView.Font.CreateSizeChangedFont(10);
            graph.Panning.Allow = ScrollModes.Both;
            graph.Panel.MarginLeft = 10;
            graph.Refresh();
            SetGraphFontSize(graph);
            TimeGraphInit();
        }

        /// <summary>
        /// Refreshes the process-end list, picks the entries to draw and draws them. Child controls
        /// are disabled first and re-enabled in finally, whatever the outcome. Exceptions that
        /// reach the outer catch go to Program.SetErr instead of propagating.
        /// </summary>
        private void LoadDraw()
        {
            try
            {
                FormInvoke(() => SetChildControlsEnabled(false));
                RefreshProcessEnds();
                List<int> targetEndIndexes = new List<int>();
                int max = OverlayConfig.MaxCount;
                // With no shared selections, every entry starting at or before SelectedBeginDate
                // is a target, in list order (newest first). Resize is called with MaxCount only
                // when more entries match than MaxCount allows.
                if (ShareProcessEnds.Count <= 0)
                {
                    targetEndIndexes = ProcessEnds.Indexes().Where((x) => ProcessEnds[x].StartDate <= OverlayConfig.SelectedBeginDate).ToList();
                    if (max < targetEndIndexes.Count)
                    {
                        targetEndIndexes.Resize(max);
                    }
                }
                else
                {
                    // Each saved begin/end pair from a share file must match an entry exactly on
                    // both dates. int.MinValue is the not-found default, so pairs missing from the
                    // refreshed list are dropped silently. An in-progress entry saved with EndDate
                    // MinValue only matches an entry that is still in progress.
                    foreach (OverlayProcessEndConfig ends in ShareProcessEnds)
                    {
                        int index = ProcessEnds.Indexes().FirstOrDefault((x) => ProcessEnds[x].StartDate == ends.BeginDate && ProcessEnds[x].EndDate == ends.EndDate, int.MinValue);
                        if (index != int.MinValue)
                        {
                            targetEndIndexes.Add(index);
                        }
                    }
                }
                FormInvoke(() => {
                    try
                    {
                        // With no targets nothing is drawn and splitMain keeps its previous
                        // visibility, but the finally block still re-enables the controls.
                        if (targetEndIndexes.Count <= 0)
                        {
                            return;
                        }
                        ProcessEndChanged = true;
                        GetGraphData(targetEndIndexes);
                        DrawData();
                        editor.Update(false);
                        // Row i of processEndsCtrl is checked exactly when index i of ProcessEnds
                        // was drawn, so rows are matched to ProcessEnds by position.
                        List<bool> checks = Enumerable.Range(0, processEndsCtrl.ItemCount).Select((i) => targetEndIndexes.Contains(i)).ToList();
                        processEndsCtrl.SetChecks(checks);
                        splitMain.Visible = true;
                    }
                    catch
                    {
                        // A failure while drawing hides the graph area before the exception is
                        // rethrown.
                        splitMain.Visible = false;
                        throw;
                    }
                });
            }
            catch (Exception ex)
            {
                Program.SetErr(ex);
            }
            finally
            {
                // Runs after success, failure or an early return alike.
                FormInvoke(() => {
                    SetChildControlsEnabled(true);
                    Refresh();
                    CheckGraphData();
                });
            }
        }

        /// <summary>
        /// Copies OverlayConfig into a new share configuration and adds the start and end dates of
        /// each selected process end. It also records whether the graph has been drawn, then writes
        /// the configuration. LoadDraw later matches these dates exactly. An error box appears when
        /// writing reports failure.
        /// </summary>
        private void outputShortcutFileCtrl1_OutputShortcut(object sender, EventArgs e)
        {
            CutResultOverlayShareConfig shareConfig = new CutResultOverlayShareConfig {
                TargetType = TargetFormType.CutResultOverlay,
            };
            shareConfig.Config.CopyFrom(OverlayConfig);
            foreach (ProcessEnd ends in SelectedIndexes.Select((x) => ProcessEnds[x]).ToList())
            {
                OverlayProcessEndConfig endConfig = new OverlayProcessEndConfig() {
                    BeginDate = ends.StartDate,
                    EndDate = ends.EndDate
                };
                shareConfig.ProcessEnds.Add(endConfig);
            }
            shareConfig.Calculated = GraphDrawn;
            if (ShareFileMngLib.OutputShareConfig(shareConfig).Not())
            {
                Program.ShowErrMsgBox(MsgBoxButtons.Ok);
            }
        }

        private void processEndsCtrl_GetButtonClick(object sender, EventArgs e)
        {
            // High-sampling data types need a selected sampling condition. With an empty Id the
            // user gets a message and the list is not refreshed.
            if (Ralvero.VALVARIO.KMV.CutResultOverlayDataTypeMixIn.IsHighSampling(OverlayConfig.DataType) && OverlayConfig.SelectedHighSpeedSampling.Id.IsNullOrEmpty())
            {
                MsgBox.Show(ResStr(61));
                return;
            }
            RefreshProcessEnds();
            ProcessEndChanged = true;
            // Records the data type the current list was searched with.
            ProcessSearchDataType = OverlayConfig.DataType;
            editor.Update(false);
        }

        private void processEndsCtrl_ItemTextDoubleClick(object sender, DataGridViewCellEventArgs e)
        {
            // e.RowIndex indexes ProcessEnds directly, relying on the same row-to-index alignment
            // used in LoadDraw.
            DisplayProcessResult(ProcessEnds[e.RowIndex]);
        }

        /// <summary>
        /// Reads operations for the target machine on the given dates into a new object. Operations
        /// is replaced only after Read returns, so if Read throws, the previous value stays.
        /// </summary>
        private void RefreshOperations(List<DateTime> dates)
        {
            Operations ope = new Operations();
            ope.Read(OverlayConfig.TargetMc, dates);
            Operations = ope;
        }

        /// <summary>
        /// Rebuilds ProcessEnds inside a cancelable progress. For HighSpeedSampling the target
        /// process is resolved from the searched process infos first. If it stays default, a
        /// message is shown and the list ends up empty. High-speed results are then narrowed to
        /// entries whose start is NearlyEquals, with a one-second tolerance, to a cut-begin time
        /// measured under the selected condition.
        /// </summary>
        private void RefreshProcessEnds()
        {
            List<ProcessEnd> list = new List<ProcessEnd>();
            Ralvero.Common.Data.Skin.ForcedCancelableProgress(ResStr(34), (_) => {
                if (OverlayConfig.DataType == CutResultOverlayDataType.HighSpeedSampling)
                {
                    CutResultOverlayConfig config = OverlayConfig;
                    List<PipeProcessInfo> infos = SearchProcessInfos();
                    HighSamplingFuncs.SetTargetProcess(config, infos);
                    if (OverlayConfig.TargetProcess.IsDefault)
                    {
                        MsgBox.Show(ResStr(62));
                        return;
                    }
                }
                list = SearchTargetProcesses();
                if (OverlayConfig.DataType == CutResultOverlayDataType.HighSpeedSampling)
                {
                    var ope = ReadOperations(OverlayConfig.BeginDate, OverlayConfig.EndDate);
                    var validProcessList = ope.HighSamplingMeasInfos.Where(x => x.CondId == OverlayConfig.SelectedHighSpeedSampling.Id).ToList();
                    list = list.Where(x => validProcessList.Any(y => y.CutBeginDate.NearlyEquals(x.StartDate, 1.Sec()))).ToList();
                }
            });
            ProcessEnds = list;
            // Sorted descending by StartDate, so index 0 is the newest entry.
            ProcessEnds.Sort((x, y) => y.StartDate.CompareTo(x.StartDate));
        }

        /// <summary>
        /// Resource strings are looked up by number in the CutResultOverlay section.
        /// </summary>
        private string ResStr(int no) => ViewerPlugin.ResStr.Get("CutResultOverlay", no);

        /// <summary>
        /// Merges finished process ends with process starts, so work still in progress also
        /// appears. Each start is converted by ProcessStartToEnd and added only when no finished
        /// entry has the same WithoutMsec start time. This keeps a finished process from also being
        /// listed as an open start.
        /// </summary>
        private List<ProcessEnd> SearchTargetProcesses()
        {
            ProcessEndSearchCondition cond = CreateSearchCondition();
            PipeProcessInfo p = new PipeProcessInfo(OverlayConfig.TargetProcess);
            List<ProcessEnd> results = Program.Viewer.Service.SearchDwhProcessEnd(cond, p);
            // 加工中ワークの工程終了なしを確認
            ProcessStartSearchCondition consProcessStart = CreateProcessStartSearchCondition(OverlayConfig.TargetProcess);
            List<ProcessEnd> processStartResult = Program.Viewer.Service.SearchDwhProcessStart(consProcessStart, int.MaxValue, 0).ResultList.Select(ProcessStartToEnd).ToList();
            List<ProcessEnd> fullResult = new List<ProcessEnd>(results);
            HashSet<DateTime> resultDateTimeSet = new HashSet<DateTime>(results.Select((x => x.StartDate.WithoutMsec())));
            foreach (ProcessEnd dt in processStartResult)
            {
                var wk = dt.StartDate.WithoutMsec();
                if (resultDateTimeSet.Contains(wk)) continue;
                fullResult.Add(dt);
            }
            return fullResult;
        }

        /// <summary>
        /// An EndDate of DateTime.MinValue marks an entry with no process end. Only the machine id
        /// and the start date are carried over.
        /// </summary>
        private static ProcessEnd ProcessStartToEnd(ProcessStart start)
        {
            var end = new ProcessEnd();
            end.McId = start.McId;
            end.StartDate = start.StartDate;
            end.EndDate = DateTime.MinValue;
            return end;
        }

        private void SetCurrentMSecForTimeValue(double msec)
        {
            // A non-negative millisecond offset is converted into the chart's double date value
            // and shows the cursor. A negative value is stored unchanged and hides the cursor,
            // meaning no time is selected.
            if (0 <= msec)
            {
                double value = TimeSpan.FromMilliseconds(msec).ToDateTimeForTChart().ToDblForTChart();
                SelectedMSecForTimeValue = value;
                TimeValueCursor.Value = value;
            }
            else
            {
                SelectedMSecForTimeValue = msec;
                TimeValueCursor.Value = msec;
            }
            TimeValueCursor.Pen.Visible = 0 <= msec;
        }

        /// <summary>
        /// Writes one header cell: solid fill with colors[i], centered both ways, column
        /// auto-fitted, text wrapped. colors must have an entry at i; WriteExcelHeader builds one
        /// color per data set.
        /// </summary>
        private static void SetValueAndStyle(ExcelWorksheet sheet, int row, int col, string str, List<Color> colors, int i)
        {
            // ヘッダ
            sheet.WriteCell(row, col, str);
            sheet.Cells[row, col].Style.Fill.PatternType = OfficeOpenXml.Style.ExcelFillStyle.Solid;
            sheet.Cells[row, col].Style.Fill.BackgroundColor.SetColor(colors[i]);
            sheet.Cells[row, col].Style.HorizontalAlignment = OfficeOpenXml.Style.ExcelHorizontalAlignment.Center;
            sheet.Cells[row, col].Style.VerticalAlignment = OfficeOpenXml.Style.ExcelVerticalAlignment.Center;
            sheet.Column(col).AutoFit();
            sheet.Cells[row, col].Style.WrapText = true;
        }

        /// <summary>
        /// Sets up the time-value chart: text-style X labels with padding at both ends, an
        /// automatic Y maximum with a fixed minimum, and margins that leave room for labels.
        /// </summary>
        private void TimeGraphInit()
        {
            var graph = graphTimeValue;
            graph.XAxis.Title.Visible = false;
            graph.Legend.Visible = false;
            var ax = graph.XAxis;
            ax.Labels.Visible = true;
            ax.Labels.Style = AxisLabelStyle.Text;
            ax.Automatic = true;
            ax.MaximumOffset = 10;
            ax.MinimumOffset = 10;
            var ay = graph.YAxis;
            ay.AutomaticMaximum = true;
            ay.AutomaticMinimum = false;
            ay.MaximumOffset = 20;
            graph.Panel.MarginBottom = 25;
            graph.Panel.MarginRight = 30;
            graph.Panel.MarginLeft = 10;
            SetGraphFontSize(graph);
        }

        /// <summary>
        /// Writes the drawn data to the first worksheet at path and returns the result of
        /// ExcelEPPlus.Write. Columns run left to right: program, block number and operation, then
        /// one tool-number column per data set when ToolSupport is on, then one column per data set
        /// for each trend. This matches the order in WriteExcelHeader. Row ExcelDataWriteStartRow +
        /// i holds the i-th value of each column. opes must have at least one entry per program
        /// span.
        /// </summary>
        private bool WriteDataToExcel(string path)
        {
            List<PrgSpan> findPrgSpans = NewPathResult.GetPrgSpans(GraphDateTimes);
            var opes = Operations.GetOperationTypes(GraphDateTimes, NewResult.TargetPathNo);
            var outData = CreateExcelOutData();
            return ExcelEPPlus.Write(path, (ExcelWorkbook wb) => {
                var sheet = wb.Worksheets.First();
                WriteExcelHeader(sheet, outData);
                int col = 0;
                // Sheet columns are 1-based, so col is incremented before each use and the first
                // column written is 1.
                col++;
                for (int i = 0; i < findPrgSpans.Count; i++)
                {
                    // Program
                    sheet.WriteCell(ExcelDataWriteStartRow + i, col, findPrgSpans[i].PrgName);
                }
                col++;
                for (int i = 0; i < findPrgSpans.Count; i++)
                {
                    // BlockNo
                    sheet.WriteCell(ExcelDataWriteStartRow + i, col, findPrgSpans[i].BlockNo);
                }
                col++;
                for (int i = 0; i < findPrgSpans.Count; i++)
                {
                    // Operation
                    sheet.WriteCell(ExcelDataWriteStartRow + i, col, opes[i].Name());
                }
                if (ToolSupport)
                {
                    for (int j = 0; j < outData.Count; j++)
                    {
                        var d = outData[j];
                        col++;
                        for (int i = 0; i < d.ToolNos.Count; i++)
                        {
                            sheet.WriteCell(ExcelDataWriteStartRow + i, col, d.ToolNos[i]);
                        }
                    }
                }
                // Trend keys come from the first data set, and every data set is read with the
                // same keys, so all sets must share them.
                foreach (var trend in outData.FirstOrDefault().TrendValues.Keys.ToList())
                {
                    for (int j = 0; j < outData.Count; j++)
                    {
                        var d = outData[j];
                        col++;
                        var datas = d.TrendValues[trend];
                        for (int i = 0; i < datas.Count; i++)
                        {
                            sheet.WriteCell(ExcelDataWriteStartRow + i, col, ToWriteValue(datas[i]));
                        }
                    }
                }
            });
        }

        /// <summary>
        /// Goes through the float's string form instead of a widening cast, which would write 0.1f
        /// as 0.100000001490116.
        /// </summary>
        private double ToWriteValue(float value) => value.ToString().ToDbl();

        /// <summary>
        /// Writes the header row at ExcelHeaderWriteRow in the same column order as
        /// WriteDataToExcel. Data set i gets its graph color blended with white, shared by its tool
        /// and trend headers. Trend headers are the set's header string, a line break, then the
        /// trend name with unit. An empty dataList stops after the three fixed columns.
        /// </summary>
        private void WriteExcelHeader(ExcelWorksheet sheet, List<OutPutData> dataList)
        {
            int col = 0;
            int row = ExcelHeaderWriteRow;

            List<Color> colors = dataList.Indexes().Select(x => Gui.GetGraphColor(x).Blend(Color.White, 0.7)).ToList();
            sheet.WriteCell(row, ++col, OverlayConfig.TargetMc.MajorType.ProgramWord());
            sheet.Column(col).AutoFit();
            sheet.WriteCell(row, ++col, OverlayConfig.TargetMc.MajorType.BlockWord());
            sheet.Column(col).AutoFit();
            sheet.WriteCell(row, ++col, ResStr(30));
            sheet.Column(col).AutoFit();
            if (ToolSupport)
            {
                for (int i = 0; i < dataList.Count; i++)
                {
                    var data = dataList[i];
                    string txt = string.Format(ResStr(31), data.ExcelHeaderStr);
                    col++;
                    SetValueAndStyle(sheet, row, col, txt, colors, i);
                }
            }
            OutPutData firstData = dataList.FirstOrDefault();
            if (firstData == null)
            {
                return;
            }
            foreach (var trend in firstData.TrendValues.Keys.ToList())
            {
                for (int i = 0; i < dataList.Count; i++)
                {
                    var data = dataList[i];
                    string txt = data.ExcelHeaderStr + "\n" + trend.NameWithUnit;
                    col++;
                    SetValueAndStyle(sheet, row, col, txt, colors, i);
                }
            }
        }

        /// <summary>
        /// Draws s with a 6-pixel pen and every other line with a 2-pixel pen. It records the
        /// visible series, then re-adds all series with s last. Every series must be a Line, or the
        /// foreach cast throws. HighlightDate takes s's tag date, and the legend is rebuilt with s
        /// selected.
        /// </summary>
        private void HighlightingSeries(Series s)
        {
            List<Series> visibleSeries = new List<Series>();
            foreach (Line x in graph.Series)
            {
                x.LinePen.Width = s == x ? 6 : 2;
                if (x.Visible == false)
                {
                    continue;
                }
                visibleSeries.Add(x);
            }
            List<Series> list = graph.Series.ToList();
            graph.Series.Clear();
            if (list.Contains(s))
            {
                // 最後に描くとWidthを正しく反映してくれる。
                list.Remove(s);
                list.Add(s);
            }
            foreach (Series series in list)
            {
                graph.Series.Add(series);
            }
            HighlightDate = s.TagOrDefault<DateTime>();
            legendView.SetItems(GetLegendSeriesList(), new[] { s }, visibleSeries);
        }

        /// <summary>
        /// The legend lists series newest first by their DateTime tag.
        /// </summary>
        private List<Series> GetLegendSeriesList() => graph.Series.ToList().OrderByDescending(x => x.TagOrDefault<DateTime>()).ToList();


        public DateTime HighlightDate { get; set; }

        private void Series_DblClick(object sender, MouseEventArgs e)
        {
            // Only Line senders are highlighted; any other sender is ignored.
            Line series = sender as Line;
            if (series == null)
            {
                return;
            }
            HighlightingSeries(series);
        }

        private void legendView_ItemClick(object sender, Ralvero.Common.UI.LegendViewItemClickEventArgs e)
        {
            bool cheked = e.Item.IsChecked;
            Series series = e.Item.Series;
            SeriesVisibleChange(series, cheked);
        }

        /// <summary>
        /// SeriesVisibleSet is keyed by the series' DateTime tag. A series whose key is absent is
        /// left untouched, and an unchanged value skips the update.
        /// </summary>
        private void SeriesVisibleChange(Series series, bool checkValue)
        {
            var key = series.TagOrDefault<DateTime>();
            if (SeriesVisibleSet.ContainsKey(key).Not())
            {
                return;
            }
            if (SeriesVisibleSet[key] == checkValue)
            {
                return;
            }
            SeriesVisibleSet[key] = checkValue;

            series.Visible = checkValue;
        }

        private void btnHighSamplingSelect_Click(object sender, EventArgs e)
        {
            // When the selection reports failure, the current sampling condition is kept.
            // Otherwise it replaces SelectedHighSpeedSampling and the editor is refreshed.
            var (success,selected) = HighSamplingFuncs.SelectHighSamplingConfig(OverlayConfig);
            if (success.Not())
            {
                return;
            }
            OverlayConfig.SelectedHighSpeedSampling = selected;
            editor.Update(false);
        }

        /// <summary>
        /// アンマネージド リソースを解放し、また必要に応じてマネージド リソースを解放します。
        /// </summary>
        /// <param name="disposing">マネージド リソースが破棄される場合 true、破棄されない場合は false です。</param>
        protected override void Dispose(bool disposing)
        {
            // components is touched only on the disposing path, because a finalizer-time call must
            // not reach other managed objects.
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

    }
}
