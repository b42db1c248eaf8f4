/*
 * Builds the daily-count sheet from the process ends grouped by day. GetVolumesForProcessEnd turns
 * these into one volume per machine or process. Its rows are written under a header row, with the
 * info columns starting at DataStartClm and the date columns at DateStartClm. A stacked column
 * chart below the table then reads those same cells back, so the chart and the table stay in step.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Linq;
using Ralvero.Common.Data;
using Ralvero.Common.Data.EPPlus;
using Ralvero.VALVARIO.KMLib;
using Ralvero.VALVARIO.KMLib.Work;
using GalleVio.AzureDb;
using OfficeOpenXml;
using OfficeOpenXml.Drawing.Chart;

namespace Ralvero.VALVARIO.KMV.Controls.VolumeViews
{
    internal partial class VolumeViewData
    {
        /// <summary>
        /// 「稼働数推移グラフ」シートを作成
        /// (A1: the load condition; row 2: the header; from row 3 one row per machine/process with its count of each day,
        /// the days from column L; below the table a stacked column chart of the counts, Y up to yMax)
        /// </summary>
        /// <param name="isAggregateSheet">true: the sheet is handed on into another workbook (named after the graph).</param>
        bool WriteWorksheetVolume(ExcelWorksheet sheet, Dictionary<DateTime, List<ProcessEnd>> ends, double yMax, bool isAggregateSheet)
        {
            // Any exception here gives false, and the caller turns that into a thrown error.
            try
            {
                // Only a sheet handed on is renamed, and this happens first because the chart
                // title at the end copies sheet.Name.
                if (isAggregateSheet)
                {
                    sheet.Name = Config.GraphType.Name("");
                }
                sheet.WriteCell(1, 1, Config.GetStatus);

                // A null map becomes empty, so the sheet gets only A1 and the info headers, and no
                // chart is added.
                ends = ends ?? new Dictionary<DateTime, List<ProcessEnd>>();
                var days = ends.Keys.OrderBy(x => x).ToList();
                // The root volume (empty counts of every day) is left out: it has no machine.
                var volumes = GetVolumesForProcessEnd(Config, ends)
                    .Where(x => x.Count.Values.Any(c => c.Count > 0))
                    .ToList();

                var infoHeaders = new[] { "国", "会社", "工場", "建屋", "ライン", "設備名", "設備ID", "工程名", "日数", "合計" };
                // Headers stop before DateStartClm so they never overwrite date columns; with
                // eight free columns, "日数" and "合計" are dropped.
                for (var i = 0; i < infoHeaders.Length && VolumeAggSheet.DataStartClm + i < VolumeAggSheet.DateStartClm; i++)
                {
                    sheet.WriteCell(VolumeAggSheet.HeaderRow, VolumeAggSheet.DataStartClm + i, infoHeaders[i], true);
                }
                for (var d = 0; d < days.Count; d++)
                {
                    sheet.WriteCell(VolumeAggSheet.HeaderRow, VolumeAggSheet.DateStartClm + d, days[d].ToString("yyyy/MM/dd"), true);
                }

                for (var r = 0; r < volumes.Count; r++)
                {
                    var vol = volumes[r];
                    var mc = vol.McInfo ?? new MachineInfo();
                    var row = VolumeAggSheet.DataStartRow + r;
                    // A day missing from a volume counts as 0, so every row has exactly one cell
                    // per header date.
                    var counts = days.Select(x => vol.Count.TryGetValue(x, out var c) ? c.Count : 0).ToList();
                    // 日数 counts the days above zero and 合計 sums them; counts 3, 0, 2 give 2 and 5.
                    var info = new object[]
                    {
                        mc.Country, mc.Company, mc.Factory, mc.Building, mc.LineName, mc.Name, mc.McId, vol.ProcessStr,
                        counts.Count(x => x > 0), counts.Sum(),
                    };
                    for (var i = 0; i < info.Length && VolumeAggSheet.DataStartClm + i < VolumeAggSheet.DateStartClm; i++)
                    {
                        sheet.WriteCell(row, VolumeAggSheet.DataStartClm + i, info[i]);
                    }
                    for (var d = 0; d < counts.Count; d++)
                    {
                        sheet.WriteCell(row, VolumeAggSheet.DateStartClm + d, counts[d]);
                    }
                }

                if (volumes.Count > 0 && days.Count > 0)
                {
                    var chart = (ExcelBarChart)sheet.Drawings.AddChart("VolumeChart", eChartType.ColumnStacked);
                    // EPPlus positions are zero-based, so the chart starts below the table in the
                    // column of the first info header.
                    chart.SetPosition(VolumeAggSheet.DataStartRow + volumes.Count + 1, 0, VolumeAggSheet.DataStartClm - 1, 0);
                    // The width grows 40 pixels per day over 200, with a floor of 480; 5 days give
                    // 480 and 10 days give 600.
                    chart.SetSize(Math.Max(480, 40 * days.Count + 200), 360);
                    var lastDateClm = VolumeAggSheet.DateStartClm + days.Count - 1;
                    var dates = sheet.Cells[VolumeAggSheet.HeaderRow, VolumeAggSheet.DateStartClm, VolumeAggSheet.HeaderRow, lastDateClm];
                    for (var r = 0; r < volumes.Count; r++)
                    {
                        var row = VolumeAggSheet.DataStartRow + r;
                        // Each table row becomes one stacked series, with the header dates as its
                        // categories, so series order follows row order.
                        var series = chart.Series.Add(sheet.Cells[row, VolumeAggSheet.DateStartClm, row, lastDateClm].FullAddress, dates.FullAddress);
                        var vol = volumes[r];
                        series.Header = Config.DispVolumeAggregateType == AggregateType.工程別 ? vol.ProcessStrMcName : vol.McInfo?.Name ?? "";
                    }
                    // With yMax at 0 or below, the bounds are left to Excel's automatic scaling.
                    if (yMax > 0)
                    {
                        chart.YAxis.MinValue = 0;
                        chart.YAxis.MaxValue = yMax;
                    }
                    chart.Title.Text = sheet.Name;
                }
                return true;
            }
            catch (Exception ex)
            {
                // The sheet may be left half written; the error goes to the log before false is
                // returned.
                Log.Add(ex);
                return false;
            }
        }
    }
}
