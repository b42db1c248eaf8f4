/*
 * Writes a cutting-condition sheet and, optionally, a Pareto sheet into an existing result
 * workbook, copying both sheets from a template workbook. OutputMacro takes the header row off the
 * sampled rows and maps header names to column positions. It builds a tool table from the path
 * tools and hands everything to MacroOutputData, which prepares the per-row calculation data and
 * the per-tool Pareto rows. The Write and Set helpers then fill cells, number formats, borders and
 * the chart axis from that prepared data. The workbook is saved once at the end, and any exception
 * is reported through Program.SetErr and becomes a false result.
 */
using Ionic.Zip;
using Ralvero.Common.Data;
using Ralvero.Common.Data.EPPlus;
using Ralvero.VALVARIO.KMV.CutResults.ForMacro;
using Ralvero.VALVARIO.KMLib.ToolRelated;
using OfficeOpenXml;
using OfficeOpenXml.Drawing.Chart;
using OfficeOpenXml.Style;
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;

namespace Ralvero.VALVARIO.KMV.CutResults
{
    internal static class CutResultMacroFunc
    {
        /// <summary>
        /// The template must contain worksheets named CalcResultSheetName and ParetoSheetName; both
        /// are copied, with their content and drawings, into the result workbook.
        /// </summary>
        static readonly string MacroTemplateFullPath = Program.ExeResourcesPath + @"\CutResultMacroTemplateNew.xlsx";
        static readonly string CalcResultSheetName = "CuttingCondition";

        static readonly string ParetoSheetName = "Pareto";

        /// <summary>
        /// Returns true after saving the workbook at excelPath, and false if any step throws.
        /// excelData is changed in place: its first row, read as headers, is removed and a null
        /// entry is appended before the rows go to CreateOutputData. forOmMfg is passed on to
        /// CalcData, where it divides the spindle speed by ten.
        /// </summary>
        public static bool OutputMacro(List<object[]> excelData, PathTools tools, string excelPath, bool forOmMfg = false, bool paretoSheetEnabled = true) => Skin.Log(
            "CutResultMacroFunc.Output",
            () =>
            {
                try
                {
                    using (var macroTemplatePackage = new ExcelPackage(new FileInfo(MacroTemplateFullPath)))
                    {
                        var macroTemplateCalResSht = macroTemplatePackage.Workbook.Worksheets[CalcResultSheetName];
                        var macroTemplateParetoSht = macroTemplatePackage.Workbook.Worksheets[ParetoSheetName];

                        using (var resultExcelPackage = new ExcelPackage(new FileInfo(excelPath)))
                        {
                            // Stops EPPlus from readjusting drawing sizes and positions, so the
                            // chart copied from the template keeps its layout.
                            resultExcelPackage.DoAdjustDrawings = false;

                            var calResSht = resultExcelPackage.Workbook.Worksheets.Add(CalcResultSheetName, macroTemplateCalResSht);
                            // Moves the copied sheet forward from the end of the collection to
                            // follow position 1; the Pareto sheet is then placed after position 2,
                            // directly behind it.
                            resultExcelPackage.Workbook.Worksheets.MoveAfter(calResSht.Index, 1);
                            ExcelWorksheet paretoSht = null;
                            if (paretoSheetEnabled)
                            {
                                paretoSht = resultExcelPackage.Workbook.Worksheets.Add(ParetoSheetName, macroTemplateParetoSht);
                                resultExcelPackage.Workbook.Worksheets.MoveAfter(paretoSht.Index, 2);
                                // Cell contents are cleared, but drawings are not cells, so the
                                // template chart stays in place for SetupParetoGraph.
                                paretoSht.Cells.Clear();
                            }

                            var toolInfoDic = MakeToolInfoDic(tools);

                            // Row 0 must be the header row. An empty excelData throws here, and
                            // the method returns false.
                            var cutResultHeaders = excelData[0].Select(o => o.ToString()).ToList();
                            var indexies = new CutResultHeaderNos(cutResultHeaders);

                            // From here on, excelData holds only the data rows plus a trailing
                            // null entry, and CreateOutputData receives them in this form.
                            excelData.RemoveAt(0);
                            excelData.Add(null);

                            var datas = CreateOutputData(excelData, indexies, toolInfoDic, forOmMfg);

                            // If the workbook already has a sheet named CutResult, its A1 value is
                            // carried into B1 of the new calculation sheet. Otherwise B1 keeps the
                            // template content.
                            var cutResultOldSht = resultExcelPackage.Workbook.Worksheets["CutResult"];
                            if (cutResultOldSht is not null)
                            {
                                calResSht.Cells[1, 2].Value = cutResultOldSht.Cells[1, 1].Value;
                            }
                            WriteCalResSheet(calResSht, datas);

                            // Data rows start at row 4, so the last row is count + 3. For example,
                            // 10 rows give a formatted range of rows 4 to 13.
                            SetCalResSheetFormat(calResSht, datas.CalcSheetData.Count + 3);


                            if (paretoSht is not null)
                            {
                                WriteParetoTable(paretoSht, datas);
                                SetParetoFormat(paretoSht, datas);
                                SetupParetoGraph(paretoSht, datas);
                            }

                            //excelパッケージをアクティベーとしてワークブックを開けた時にどのシートを開くかを制御。今回は最初期のシートを開くように指定
                            resultExcelPackage.Workbook.Worksheets.First().Activate();
                            resultExcelPackage.Save();
                            return true;
                        }
                    }
                }
                catch (Exception e)
                {
                    // Save is the last step inside the try, so on any exception the workbook is
                    // not saved and the caller only sees false.
                    Program.SetErr(e);
                    return false;
                }
            });

        /// <summary>
        /// Calculation rows are prepared before the Pareto rows on the same MacroOutputData
        /// instance. That instance then holds everything the sheet writers read, including the
        /// totals.
        /// </summary>
        static MacroOutputData CreateOutputData(List<object[]> crRows, CutResultHeaderNos crHeaderNos, Dictionary<string, ToolInfo> toolInfos, bool forOmMfg)
        {
            var ret = new MacroOutputData();
            ret.PrepareCalcSheetData(crRows, crHeaderNos, toolInfos, forOmMfg);
            ret.PrepareParetoSheet(toolInfos);
            return ret;
        }

        /// <summary>
        /// Keys are each tool's No, and the key of tools.Items is ignored. Two tools with the same
        /// No make Add throw, which OutputMacro catches and reports as failure.
        /// </summary>
        static Dictionary<string, ToolInfo> MakeToolInfoDic(PathTools tools)
        {
            var ret = new Dictionary<string, ToolInfo>();
            foreach (var (_, x) in tools.Items)
            {
                var toolInfo = new ToolInfo(x);
                ret.Add(toolInfo.No, toolInfo);
            }
            return ret;
        }

        static void WriteCalResSheet(ExcelWorksheet calResSht, MacroOutputData datas)
        {
            // The item at index 0 goes to row 4, below the template's three header rows. Totals go
            // to row 1, in the same columns (40, 41 and 43) that hold each row's cutting, feed and
            // ATC/APC times.
            foreach (var (i, data) in datas.CalcSheetData.AndIndex().Select(x => (x.Index + 4, x.Item)))
            {
                SetCalcDataToRow(calResSht, i, data);
            }
            calResSht.Cells[1, 40].Value = datas.TotalProcessTime;
            calResSht.Cells[1, 41].Value = datas.TotalRapidFeedTime;
            calResSht.Cells[1, 43].Value = datas.TotalATCTime;
        }

        static void SetCalcDataToRow(ExcelWorksheet calResSht, int rowNo, CalcData data)
        {
            // Column B holds a 1-based serial number: row 4 gets 1, row 5 gets 2, and so on.
            calResSht.Cells[rowNo, 2].Value = rowNo - 3;
            calResSht.Cells[rowNo, 3].Value = data.Tool.No;
            calResSht.Cells[rowNo, 4].Value = data.PRGNo;
            calResSht.Cells[rowNo, 5].Value = data.BAxis;
            calResSht.Cells[rowNo, 6].Value = data.GCode;
            // For rows with an empty tool number, the tool-describing columns stay blank. Columns
            // 26, 28, 30 and 42 are not written here at all.
            if (data.Tool.No != "")
            {
                calResSht.Cells[rowNo, 23].Value = data.Tool.Type;
                calResSht.Cells[rowNo, 24].Value = data.Tool.Name;
                calResSht.Cells[rowNo, 25].Value = data.Tool.CutterTypeNo;
                calResSht.Cells[rowNo, 27].Value = data.Tool.TipTypeNo;
                calResSht.Cells[rowNo, 29].Value = data.Tool.HolderTypeNo;
                calResSht.Cells[rowNo, 31].Value = data.Tool.Manufacture;
                calResSht.Cells[rowNo, 32].Value = data.Tool.Diameter;
                calResSht.Cells[rowNo, 33].Value = data.Tool.CutterNum;
            }
            calResSht.Cells[rowNo, 34].Value = data.CuttingLength;
            calResSht.Cells[rowNo, 35].Value = data.Rpm;
            calResSht.Cells[rowNo, 36].Value = data.V;
            calResSht.Cells[rowNo, 37].Value = data.F;
            calResSht.Cells[rowNo, 38].Value = data.fr;
            calResSht.Cells[rowNo, 39].Value = data.fz;
            calResSht.Cells[rowNo, 40].Value = data.CuttingTime;
            calResSht.Cells[rowNo, 41].Value = data.FeedTime;
            calResSht.Cells[rowNo, 43].Value = data.AtcApcTime;
        }

        static void SetCalResSheetFormat(ExcelWorksheet calResSht, int lastRowNo)
        {
            var cells = calResSht.Cells;
            // Formats cover only the data rows from 4 to lastRowNo. Columns 38 to 43 span fr, fz
            // and the time columns.
            cells[4, 32, lastRowNo, 32].Style.Numberformat.Format = "0.0";
            cells[4, 34, lastRowNo, 34].Style.Numberformat.Format = "0.0";
            cells[4, 35, lastRowNo, 35].Style.Numberformat.Format = "0.0";
            cells[4, 36, lastRowNo, 37].Style.Numberformat.Format = "0";
            cells[4, 38, lastRowNo, 43].Style.Numberformat.Format = "##0.0#";

            // A border around each column from B to column 45, then a border around each row of
            // the same area, together draw a full grid of thin lines over the data rows.
            for (int i2 = 2; i2 <= 45; i2++)
            {
                cells[4, i2, lastRowNo, i2].Style.Border.BorderAround(ExcelBorderStyle.Thin);
            }
            for (int i = 4; i <= lastRowNo; i++)
            {
                cells[i, 2, i, 45].Style.Border.BorderAround(ExcelBorderStyle.Thin);
            }
            // Row 1 holds the totals written by WriteCalResSheet and gets the same format as the
            // time columns.
            cells[1, 40, 1, 43].Style.Numberformat.Format = "##0.0#";
        }

        static void WriteParetoTable(ExcelWorksheet paretoSht, MacroOutputData data)
        {
            // I2 gets 0, so the cumulative percentage column starts from zero one row above the
            // first tool row.
            paretoSht.Cells[2, 9].Value = 0.0;
            // Tool rows start at row 3, and the total row follows right after the last one. For
            // example, 5 tools fill rows 3 to 7 and the totals go to row 8.
            foreach (var (i, datas) in data.ParetoSheetData.AndIndex().Select(x => (x.Index + 3, x.Item)))
            {
                paretoSht.Cells[i, 2].Value = datas.Tool.No;
                paretoSht.Cells[i, 3].Value = datas.Tool.Type;
                paretoSht.Cells[i, 4].Value = datas.Tool.Name;
                paretoSht.Cells[i, 5].Value = datas.CuttingTime;
                paretoSht.Cells[i, 6].Value = datas.FeedTime;
                paretoSht.Cells[i, 7].Value = datas.AtcApcTime;
                paretoSht.Cells[i, 8].Value = datas.TotalTime;
                paretoSht.Cells[i, 9].Value = datas.AccumuratedTimePercentage;
            }
            var forTotalRow = data.ParetoSheetData.Count + 3;
            paretoSht.Cells[forTotalRow, 5].Value = data.TotalProcessTime;
            paretoSht.Cells[forTotalRow, 6].Value = data.TotalRapidFeedTime;
            paretoSht.Cells[forTotalRow, 7].Value = data.TotalATCTime;
            paretoSht.Cells[forTotalRow, 8].Value = data.AllTotalTime;
        }

        static void SetParetoFormat(ExcelWorksheet paretoSht, MacroOutputData data)
        {
            paretoSht.Cells[1, 2].Value = StringMixIn.RemoveBracket("||工具番号||");
            paretoSht.Cells[1, 3].Value = StringMixIn.RemoveBracket("||工具種類||");
            paretoSht.Cells[1, 4].Value = StringMixIn.RemoveBracket("||工具名称||");
            paretoSht.Cells[1, 5].Value = StringMixIn.RemoveBracket("||切削時間(min)||");
            paretoSht.Cells[1, 6].Value = StringMixIn.RemoveBracket("||早送り時間(min)||");
            paretoSht.Cells[1, 7].Value = StringMixIn.RemoveBracket("||ATC,APC等(min)||");
            paretoSht.Cells[1, 8].Value = StringMixIn.RemoveBracket("||合計時間(min)||");
            paretoSht.Cells[1, 9].Value = StringMixIn.RemoveBracket("||累積(%)||");

            // This is the last tool row: Count + 2, because tool rows start at row 3. With 5 tools
            // it is row 7, and the formats cover rows 2 to 7.
            var timeToColoRow = data.ParetoSheetData.Count + 2;
            paretoSht.Cells[2, 5, timeToColoRow, 8].Style.Numberformat.Format = "##0.00";
            paretoSht.Cells[2, 9, timeToColoRow, 9].Style.Numberformat.Format = "0.0%";

            //アウトライン設定
            for (int i = 2; i < 10; i++)
            {
                // Each cell in columns B to I, from header row 1 down to the last tool row, gets
                // its own thin border. The total row below gets no border.
                for (int i2 = 1; i2 <= timeToColoRow; i2++)
                {
                    paretoSht.Cells[i2, i].Style.Border.BorderAround(ExcelBorderStyle.Thin);
                }
            }

            // The total row gets only the number format of the time columns.
            paretoSht.Cells[timeToColoRow + 1, 5, timeToColoRow + 1, 8].Style.Numberformat.Format = "##0.00";
        }

        static void SetupParetoGraph(ExcelWorksheet paretoSht, MacroOutputData data)
        {
            // The chart is found by drawing name. If there is no drawing with that name, or it is
            // not a chart, the axis is left unchanged; otherwise the Y axis is capped at the grand
            // total of all times.
            if (paretoSht.Drawings[StringMixIn.RemoveBracket("||パレート図||")] is ExcelChart chart)
            {
                chart.YAxis.MaxValue = data.AllTotalTime;
            }
        }
    }
}
