/*
 * Refreshes a login summary for a chosen date range. It fetches overall and per-day login history
 * inside Skin.Async and Skin.Progress, then uses Invoke to filter and sort the rows into _summary
 * and _summaryDayly. UpdateChart groups both lists by the selected unit and ranks the groups by
 * the selected measure. It fills the display grid and a bar series, then draws a stacked area
 * series per group over every day, reusing each bar's colour. The per-day rows, padded with zero
 * entries, feed a second grid, and WriteToExcels copies both grids to two worksheets.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using Ralvero.Common.Data;
using Ralvero.Common.UI;
using Ralvero.VALVARIO.KMLib.Controls;
using Ralvero.VALVARIO.KMLib.Forms;
using Ralvero.VALVARIO.KMV.Properties;
using GalleVio;
using Steema.TeeChart;
using Steema.TeeChart.Styles;
using Area = Steema.TeeChart.Styles.Area;
using Action = Ralvero.Common.Action;
using Ralvero.Common.Data.EPPlus;
using Ralvero.VALVARIO.KMLib;
using OfficeOpenXml;

namespace Ralvero.VALVARIO.KMV.Forms
{
    public partial class LoginAggregateForm : MdiChildFormBase, IUserOperationInfo
    {
        #region メソッド

        /// <summary>
        /// Color.Empty makes each row fall back to the grid's default back colour, removing any
        /// highlight once the pointer leaves the chart.
        /// </summary>
        private void tChartEx1_MouseLeave(object sender, EventArgs e)
        {
            foreach (DataGridViewRow row in dgvDisplayData.Rows)
            {
                row.DefaultCellStyle.BackColor = Color.Empty;
            }
        }

        private void UpdateAggregate()
        {
            // Both picker values are cut to local midnight before conversion to UTC, so the query
            // covers whole local days.
            BeginDate = dtpBeginDate.Value.Date;
            var utcBeginDate = BeginDate.ToUniversalTime();
            EndDate = dtpEndDate.Value.Date;
            // The end bound is exclusive, so one day is added to include the whole end date;
            // picking the 1st to the 3rd queries from local midnight of the 1st up to local
            // midnight of the 4th.
            var utcEndDate = EndDate.AddDays(1).ToUniversalTime();

            Ralvero.Common.Data.Skin.Async(
                () =>
                {
                    Ralvero.Common.Data.Skin.Progress(
                        ResStr(1),
                        () =>
                        {
                            try
                            {
                                var result = Program.Service.GetViewerLoginHistory(utcBeginDate, utcEndDate);
                                // The daily query also gets the local time zone in serialized
                                // form, in addition to the UTC bounds.
                                var resultDaily = Program.Service.GetViewerLoginHistoryDailyUtc2(utcBeginDate,
                                    utcEndDate, TimeZoneInfo.Local.ToSerializedString());

                                // Fields and controls are only touched inside Invoke, on the
                                // thread that owns the form.
                                Invoke(new System.Action(
                                    () =>
                                    {
                                        // Rows whose InfoIsEmpty is true are dropped, and the rest
                                        // are put in a fixed order by the organisation hierarchy.
                                        _summary = result.ResultList.Where(x => !x.InfoIsEmpty()).ToList();
                                        _summary = _summary
                                            .OrderBy(x => x.CompanyName)
                                            .ThenBy(x => x.Place)
                                            .ThenBy(x => x.Department)
                                            .ThenBy(x => x.Group)
                                            .ThenBy(x => x.Division).ToList();

                                        _summaryDayly = resultDaily.ResultList.Where(x => !x.InfoIsEmpty()).ToList();
                                        _summaryDayly = _summaryDayly
                                            .OrderBy(x => x.LoginDate)
                                            .ThenBy(x => x.CompanyName)
                                            .ThenBy(x => x.Place)
                                            .ThenBy(x => x.Department)
                                            .ThenBy(x => x.Group)
                                            .ThenBy(x => x.Division).ToList();

                                        // UpdateChart reads both lists, so it runs only after both
                                        // have been replaced.
                                        UpdateChart();
                                    }));
                            }
                            catch (Exception ex)
                            {
                                // Invoke rethrows exceptions from its delegate, so UI failures
                                // land here along with service failures; the lists then keep their
                                // earlier contents.
                                Program.SetErr(ex);
                                Program.ShowErrMsgBox(ex, MsgBoxButtons.OK);
                            }
                        });
                });
        }


        private void UpdateChart()
        {
            // Nothing is redrawn until both combo boxes have a selection, so calls made while they
            // are still empty change nothing.
            if (cboItem.SelectedValue == null) return;
            if (cboUnit.SelectedValue == null) return;

            var unit = (SummaryUnit)cboUnit.SelectedValue;
            var target = (SummaryTarget)cboItem.SelectedValue;


            tChartEx1.Series[0].Clear();
            GraphSeriesClear();

            // With no data the axes and position labels are hidden, and the grid is bound to an
            // empty list so old rows disappear; _group becomes empty, never null.
            if (_summary.IsNullOrEmpty())
            {
                graph.Axes.Visible = false;
                tChartEx1.ShowPosLabel = false;
                graph.ShowPosLabel = false;

                _group = new List<ViewerLoginSummary>();

                UpdateGroupGrid(unit, target, _group);
                return;
            }


            #region 積み上げ棒グラフ
            // The grouped rows are ranked largest first by the chosen measure, and ties fall back
            // to the hierarchy order.
            _group = GroupBy(unit, _summary);

            switch (target)
            {
                case SummaryTarget.LoginCount:
                    _group = _group.OrderByDescending(x => x.LoginCount)
                        .ThenBy(x => x.CompanyName)
                        .ThenBy(x => x.Place)
                        .ThenBy(x => x.Department)
                        .ThenBy(x => x.Group)
                        .ThenBy(x => x.Division).ToList();
                    break;
                case SummaryTarget.LoginMinutes:
                    _group = _group.OrderByDescending(x => x.LoginMinutes)
                        .ThenBy(x => x.CompanyName)
                        .ThenBy(x => x.Place)
                        .ThenBy(x => x.Department)
                        .ThenBy(x => x.Group)
                        .ThenBy(x => x.Division).ToList();
                    break;
            }


            //表の作成
            UpdateGroupGrid(unit, target, _group);


            //棒グラフの作成
            var barIndexLabel = new Dictionary<int, string>();
            var barIndex = 0;
            // Bars are added in reverse rank, so the top group gets the highest index; with A(10),
            // B(5), C(2), C gets 0, B 1 and A 2. barIndexLabel keeps index to label so the area
            // series can reuse each bar's colour.
            foreach (var item in _group.AsEnumerable().Reverse().ToList())
            {
                var value = target == SummaryTarget.LoginCount ? item.LoginCount : item.LoginMinutes;
                var label = GetLabel(unit, item);

                // The standard colour for the index is blended with white at weight 0.3.
                var color = tChartEx1.GetStandardBarColor(barIndex).Blend(Color.White, 0.3);



                tChartEx1.Series[0].Add(value, label, color);
                barIndexLabel.Add(barIndex, label);
                barIndex++;
            }
            tChartEx1.ShowPosLabel = true;
            #endregion

            #region 折れ線グラフ

            // _dates gets every local date from BeginDate to EndDate inclusive; the 1st to the 3rd
            // gives three dates.
            _dates.Clear();
            var days = TimeSpan.FromDays(1);
            var d = BeginDate.Date;
            while (d < EndDate.Date.AddDays(1))
            {
                _dates.Add(d);
                d = d.Add(days);
            }

            _groupDayly.Clear();
            foreach (var date in _dates)
            {
                // Each day's rows are grouped on their own, then every grouped row is stamped with
                // that day's date.
                var groups = GroupBy(unit, _summaryDayly.Where(x => x.LoginDate.Equals(date)).ToList());
                groups.ForEach(x => x.LoginDate = date);

                _groupDayly.AddRange(groups);
            }


            //折れ線グラフの作成
            UpdateGroupGrid2(unit, target, _groupDayly, _dates);
            graph.Axes.Visible = true;

            // One x position per date, 0 to Count-1, with labels formatted by the ResStr(45)
            // pattern.
            var xs = List.FromRange(0d, (double)(_dates.Count - 1));
            var labels = new StringList();
            foreach (var date in _dates)
            {
                labels.Add(date.ToString(ResStr(45)));
            }

            // Maps each group label to its value per date.
            var valueDates = new Dictionary<string, Dictionary<DateTime, double>>();
            foreach (var item in _groupDayly)
            {
                Dictionary<DateTime, double> valueDate;
                var label = GetLabel(unit, item);
                if (valueDates.ContainsKey(label))
                {
                    valueDate = valueDates[label];
                }
                else
                {
                    valueDate = new Dictionary<DateTime, double>();
                    valueDates.Add(label, valueDate);
                }

                var value = target == SummaryTarget.LoginCount
                    ? item.LoginCount
                    : item.LoginMinutes;
                // Dictionary.Add throws ArgumentException on a repeated date, so GetLabel must
                // give distinct labels to distinct groups within a day.
                valueDate.Add(item.LoginDate, value);
            }


            var maxV = 0d;
            // Series are added from the highest bar index down. A group with no daily rows gets no
            // series, and any missing date is filled with 0 so every series has one value per x
            // position.
            foreach (var pair in barIndexLabel.Reverse())
            {
                if (!valueDates.ContainsKey(pair.Value)) continue;

                var valueDate = valueDates[pair.Value];

                var values = new List<double>();
                foreach (var date in _dates)
                {
                    if (valueDate.ContainsKey(date))
                    {
                        values.Add(valueDate[date]);
                        // maxV is a running total of all plotted values, used only to detect an
                        // all-zero chart.
                        maxV += valueDate[date];
                    }
                    else
                    {
                        values.Add(0);
                    }
                }

                // Taking the bar colour at the same index makes each area match its bar.
                var color = tChartEx1.Series[0].ValueColor(pair.Key);

                var seriesArea = graph.AddAreaSeries(xs, values, color);
                seriesArea.Stairs = false;
                seriesArea.AreaLines.Visible = false;

                seriesArea.Labels = labels;
                seriesArea.Title = pair.Value;
                seriesArea.ShowInLegend = true;
                seriesArea.MultiArea = MultiAreas.Stacked;
                // The alpha is forced to 255, so the areas are drawn fully opaque.
                seriesArea.Color = Color.FromArgb(255, seriesArea.Color);

                seriesArea.MouseEnter += SeriesMouseEnter;
                seriesArea.MouseLeave += SeriesMouseLeave;
            }

            // If every value is near zero, the Y maximum is fixed at 1 so the axis still has a
            // range; otherwise it is automatic.
            if (maxV.Nearly0())
            {
                graph.YAxis.AutomaticMaximum = false;
                graph.YAxis.Maximum = 1;
            }
            else
                graph.YAxis.AutomaticMaximum = true;

            graph.YAxis.Title.Text = target == SummaryTarget.LoginCount ? ResStr(9) : ResStr(10);
            graph.YAxis.Title.Visible = true;
            graph.XAxis.Title.Text = ResStr(46);
            graph.XAxis.Title.Visible = false;
            //特殊設定
            graph.XAxis.Minimum = 0;
            // The visible X window spans 10 positions from 0, while the limit reaches the larger
            // of the date count and 10; 31 dates give a view of 0 to 10 inside limits of 0 to 31.
            graph.XAxis.Maximum = graph.XAxis.Minimum + 10;
            graph.XAxis.SetLimitMin(graph.XAxis.Minimum);
            graph.XAxis.SetLimitMax(Math.Max(_dates.Count, graph.XAxis.Maximum));
            graph.XAxis.AdjustLimit();

            // A dummy series is added when no group produced an area series, so the chart is never
            // left with none.
            if (graph.Series.Count <= 0)
            {
                graph.AddDummySeries();
            }
            graph.ShowPosLabel = true;
            graph.Refresh();

            #endregion
        }

        /// <summary>
        /// Columns are shown down to the depth of the chosen unit, so unit Department shows
        /// CompanyName, Place and Department. Only the column for the chosen measure is shown. Each
        /// name must exist as a grid column, because a missing name returns null from the indexer.
        /// </summary>
        private void UpdateGroupGrid(SummaryUnit unit, SummaryTarget target, List<ViewerLoginSummary> source)
        {
            var grid = dgvDisplayData;

            grid.DataSource = source;
            grid.Columns["CompanyName"].Visible = true;
            grid.Columns["Place"].Visible = unit == SummaryUnit.Place || unit == SummaryUnit.Department || unit == SummaryUnit.Group || unit == SummaryUnit.Division;
            grid.Columns["Department"].Visible = unit == SummaryUnit.Department || unit == SummaryUnit.Group || unit == SummaryUnit.Division;
            grid.Columns["Group"].Visible = unit == SummaryUnit.Group || unit == SummaryUnit.Division;
            grid.Columns["Division"].Visible = unit == SummaryUnit.Division;

            grid.Columns["LoginMinutes"].Visible = target == SummaryTarget.LoginMinutes;
            grid.Columns["LoginCount"].Visible = target == SummaryTarget.LoginCount;
        }

        /// <summary>
        /// Builds a padded copy so that every group has exactly one row per date in dateTimes, in
        /// hierarchy then date order, for the daily grid and its export.
        /// </summary>
        private void UpdateGroupGrid2(SummaryUnit unit, SummaryTarget target, List<ViewerLoginSummaryDaily> source, List<DateTime> dateTimes)
        {
            var grid = dgvExcelData;

            var sourceList = new List<ViewerLoginSummaryDaily>();
            sourceList.CopyFrom(source);

            foreach (var daily in source)
            {
                // A null field on a candidate counts as a match, because null != false is true.
                // Since sourceList grows as padding is added, later rows of an already padded
                // group find a full set and add nothing: with three dates and rows on the 1st and
                // 3rd, the 2nd is added once.
                var days = sourceList.Where(
                    x =>
                        x.CompanyName?.Equals(daily.CompanyName) != false &&
                        x.Place?.Equals(daily.Place) != false &&
                        x.Department?.Equals(daily.Department) != false &&
                        x.Group?.Equals(daily.Group) != false &&
                        x.Division?.Equals(daily.Division) != false).ToList();

                if (days.Count != dateTimes.Count)
                {
                    var exists = days.Select(x => x.LoginDate).ToList();
                    foreach (var date in dateTimes)
                    {
                        if (!exists.Contains(date))
                        {
                            var ex = new ViewerLoginSummaryDaily
                            {
                                CompanyName = daily.CompanyName,
                                Place = daily.Place,
                                Department = daily.Department,
                                Group = daily.Group,
                                Division = daily.Division,
                                LoginDate = date,
                                LoginMinutes = 0,
                                LoginCount = 0
                            };
                            sourceList.Add(ex);
                        }
                    }
                }
            }


            // The ordinal compare runs through the hierarchy and then the date, keeping each
            // group's days together; string.Compare sorts null before any string.
            sourceList.Sort((x, y) =>
            {
                var c = string.Compare(x.CompanyName, y.CompanyName, StringComparison.Ordinal);
                if (c != 0) return c;

                c = string.Compare(x.Place, y.Place, StringComparison.Ordinal);
                if (c != 0) return c;

                c = string.Compare(x.Department, y.Department, StringComparison.Ordinal);
                if (c != 0) return c;

                c = string.Compare(x.Group, y.Group, StringComparison.Ordinal);
                if (c != 0) return c;

                c = string.Compare(x.Division, y.Division, StringComparison.Ordinal);
                if (c != 0) return c;

                return x.LoginDate.CompareTo(y.LoginDate);
            });


            grid.DataSource = sourceList;
            grid.Columns["CompanyName"].Visible = true;
            grid.Columns["Place"].Visible = unit == SummaryUnit.Place || unit == SummaryUnit.Department || unit == SummaryUnit.Group || unit == SummaryUnit.Division;
            grid.Columns["Department"].Visible = unit == SummaryUnit.Department || unit == SummaryUnit.Group || unit == SummaryUnit.Division;
            grid.Columns["Group"].Visible = unit == SummaryUnit.Group || unit == SummaryUnit.Division;
            grid.Columns["Division"].Visible = unit == SummaryUnit.Division;

            grid.Columns["LoginMinutes"].Visible = target == SummaryTarget.LoginMinutes;
            grid.Columns["LoginCount"].Visible = target == SummaryTarget.LoginCount;
        }

        /// <summary>
        /// The first worksheet gets the display grid. The second is added when the workbook has
        /// fewer than two sheets and then gets the padded daily grid. A false result from Write
        /// becomes an exception through Program.ThrowException.
        /// </summary>
        private void WriteExcel(string writePath, SkinCancelableProgressArgs args)
        {
            var ok = Ralvero.Common.Data.EPPlus.ExcelEPPlus.Write(writePath, "",
                wb =>
                {
                    var ws = wb.Worksheets.First();
                    ws.Name = ResStr(20);
                    GridToSheet(ws, dgvDisplayData);

                    var ws2 = wb.Worksheets.Count < 2 ? EPPlusMixIn.Add(wb.Worksheets, "") : wb.Worksheets[1];
                    ws2.Name = ResStr(50);
                    GridToSheetDaily(ws2, dgvExcelData);
                });
            if (!ok)
                Program.ThrowException();
        }

        #region エクスポート

        private void WriteToExcels()
        {
            // With no summary rows the export stops after a message box, before any dialog opens.
            if (_summary.Count <= 0)
            {
                MsgBox.Show(ResStr(21), ResStr(22));
                return;
            }
            try
            {
                var d = DateTime.Now;
                // The default file name is the ResStr(23) prefix plus the current time, placed in
                // Program.DocPath.
                var fileNameBase = $"{ResStr(23)}{d.ToYYMMDD_HHMMSS(true)}";
                var filePath = $@"{Program.DocPath}\{fileNameBase}.xlsx";
                var writePathBase = KmSaveFileDialog.ShowAndOpen(this, "xlsx", filePath);
                // An empty path from the dialog ends the export without writing anything.
                if (writePathBase.IsNullOrEmpty()) return;

                // The progress message is set before the write so it shows while the workbook is
                // built.
                Ralvero.Common.Data.Skin.CancelableProgress(ResStr(24),
                    obj =>
                    {
                        obj.Message = ResStr(25);
                        WriteExcel(writePathBase, obj);

                        var canceled = obj.CancellationPending;
                    });
            }
            catch (Exception ex)
            {
                // A failure is recorded and reported in a toast with its message, and the return
                // skips the success toast below.
                Program.SetErr(ex);
                Toast.Show($"{ResStr(26)}\n{ex.Message}");
                return;
            }

            Toast.Show(ResStr(27));
        }
        #endregion

        protected override void Dispose(bool disposing)
        {
            // Owned components are released only on an explicit dispose, not during finalization,
            // and the base class is always called afterwards.
            if (disposing && components != null)
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }
        #endregion
    }
}
