/*
 * Asks the user for an .xlsx file and writes one sheet per table in TableInfos, each listing that
 * table's database columns. The column list is built by reflection from ColumnAttribute properties
 * on a table type found in assemblies loaded from disk. Display names come from
 * GridDisplayAttributeBase on a separate data-source columns class. Rows that already exist from
 * row 3 down are matched by column name and refreshed, and columns not yet listed are appended.
 * The viewer-name and DB-type cells are only filled when empty, so text already entered there is
 * kept, while the number and column-name cells are always rewritten.
 */
using System;
using System.Collections.Generic;
using System.Data.Linq.Mapping;
using System.Drawing;
using System.Linq;
using System.Reflection;
using Ralvero.Common;
using Ralvero.Common.Data;
using Ralvero.Common.Data.EPPlus;
using Ralvero.Common.UI;
using Ralvero.VALVARIO.KMLib;
using Ralvero.VALVARIO.KMLib.CycleTimeAnalysis;
using Ralvero.VALVARIO.KMV.DataSources;
using GalleVio.AzureDb;
using OfficeOpenXml;
using OfficeOpenXml.Style;

namespace Ralvero.VALVARIO.KMV.ReplicationDbInfoExtract;

/// <summary>
/// ReplicationDbInfoExtract処理
/// </summary>
internal static class ReplicationDbInfoExtractSeq
{
    /// <summary>
    /// テーブル情報
    /// </summary>
    /// <param name="NameSpace"></param>
    /// <param name="Name"></param>
    /// <param name="SheetName"></param>
    record TableInfo(string NameSpace, string Name, string SheetName, Type ColumnsClassType)
    {
        /// <summary>
        /// フルネーム
        /// </summary>
        public string FullName => NameSpace + "." + Name;
    }

    /// <summary>
    /// テーブル情報リスト
    /// </summary>
    private static List<TableInfo> TableInfos => new List<TableInfo>
    {
        //■名前空間, ★テーブル名, シート名, DataSourceの列クラス
        new("Ralvero.Valvario.KMS.AzureDb", "Alarm", "||1.アラーム履歴||".RemoveBracket("||"), typeof(AlarmColumns)),
        new("GalleVio.AzureDb", "ProcessStart", "||2.工程開始履歴||".RemoveBracket("||"), typeof(ProcessStartColumns)),
        new("Ralvero.Valvario.KMS.AzureDb", "ProcessEnd", "||3.工程完了履歴||".RemoveBracket("||"), typeof(ProcessEndColumns)),
        new("Ralvero.Valvario.KMS.AzureDb", "Aggregate", "||4.集計データ履歴||".RemoveBracket("||"), typeof(AggregateColumns)),
        new("Ralvero.Valvario.KMS.AzureDb", "ProcessPause", "||5. 工程内一時停止履歴||".RemoveBracket("||"), typeof(ProcessPauseColumns)),

        new("GalleVio.AzureDb", "LoggerTool", "||6.工具リスト||".RemoveBracket("||"), typeof(ProcessEndColumns)),
        new("GalleVio.AzureDb", "LatestCuttingCondition3", "||7.加工条件DB||".RemoveBracket("||"), typeof(CuttingCondition2Columns)),

        new("GalleVio.AzureDb", "CuttingChipsChange", "||8.刃先変更履歴||".RemoveBracket("||"), typeof(Ralvero.VALVARIO.KMVL.DataColumns.CuttingChipsChangeColumns)),

        new("Ralvero.Valvario.KMS.LinqToSql", "Mc", "||9.設備登録情報||".RemoveBracket("||"), typeof(ProcessEndColumns)),

        new("GalleVio.AzureDb", "CycleTimeAnalysisHistoryData", "||10.サイクルタイム解析履歴||".RemoveBracket("||"), typeof(CycleTimeAnalysisColumns)),
        new("GalleVio.AzureDb", "ProcessStop", "||11.工程間停止履歴||".RemoveBracket("||"), typeof(ProcessStopColumns)),
        new("GalleVio.AzureDb", "ProcessRecord", "||12.工程毎記録履歴||".RemoveBracket("||"), typeof(Ralvero.VALVARIO.KMV.DataSources.ProcessRecordColumns)),

        new("GalleVio.AzureDb", "McIndicatorData", "||13.設備管理指標履歴||".RemoveBracket("||"), typeof(McIndicatorDataColumns)),
    };

    /// <summary>
    /// 選択したExcelファイルにシートを追加する
    /// </summary>
    /// <param name="form"></param>
    public static void AddReplicationDbInfoToExcel(System.Windows.Forms.Form form)
    {
        //ファイル選択
        var importFile = Utils.SelectReadFile(form, ["xlsx"]);
        // A cancelled or empty selection returns without writing anything.
        if (importFile.IsNullOrEmpty())
        {
            return;
        }

        //■excelにシートを追加する
        Skin.ExceptionMsg(() =>
        {
            //■Exceptionが 発生したタイミングで処理をShowExceptionしスピナーを非表示にする
            Skin.Progress(ResStr(1), () =>
            {
                // TableInfos is an expression-bodied property, so a new list is built here. Each
                // table then goes through its own ExcelEPPlus.Write call on the chosen file.
                foreach (var tableInfo in TableInfos)
                {
                    // The table name is logged before its sheet is written, so a failure can be
                    // traced to the last table logged.
                    Program.AddLog(Current.Method, "tableInfo Name=" + tableInfo.Name);
                    WriteExcelSheet(tableInfo, importFile);
                }
            });

            #region 出力完了
            // The completion message is shown only after Progress has returned for all tables.
            MsgBox.Show(ResStr(2));
            #endregion
        });
    }

    /// <summary>テーブルタイプを取得する</summary>
    /// <exception cref="Exception"></exception>
    private static Type? GetTableType(TableInfo info)
    {
        try
        {
            // LoadFrom uses fixed absolute paths and runs on every call. A file that cannot be
            // loaded throws here, and the exception reaches WriteExcelSheet.
            var asm1 = Assembly.LoadFrom(@"||D:\VSTS\Ixberia\0720623\Project\KomMicsServer\bin\Debug\KomMicsServer.dll||".RemoveBracket("||"));
            var asm2 = Assembly.LoadFrom(@"||D:\VSTS\Ixberia\0720623\Project\KomMicsServer\bin\Debug\KomMicsServerLib.dll||".RemoveBracket("||"));
            var asm3 = Assembly.LoadFrom(@"||D:\VSTS\Ixberia\0720623\Project\GalleVio\bin\Debug\GalleVio.dll||".RemoveBracket("||"));

            // KMS
            var type = asm1.GetTypes().FirstOrDefault(x => x.FullName.Equals(info.FullName));

            // GalleVio
            type ??= asm3.GetTypes().FirstOrDefault(x => x.FullName.Equals(info.FullName));

            // KMS.Lib
            type ??= asm2.GetExportedTypes().FirstOrDefault(x => x.FullName.Equals(info.FullName));

            // The search order is asm1's types, then asm3's, then asm2's exported types only, and
            // the first full-name match wins. If none matches, the result is null, and this result
            // is passed straight to GetColInfos.
            return type;
        }
        catch (Exception e)
        {
            throw e;
        }
    }

    /// <summary>
    /// テーブル毎にExcelシートを作る
    /// </summary>
    /// <param name="tableInfo"></param>
    /// <param name="filePath"></param>
    private static void WriteExcelSheet(TableInfo tableInfo, string filePath)
    {
        // The same path is given as source and destination, so the chosen workbook is updated in
        // place. A false result from Write is turned into an exception by IfFalseThenException.
        ExcelEPPlus.Write(filePath, filePath, new Action<ExcelWorkbook>(
            (wb) =>
            {
                //現存するクラスタイプから列リストを取得する
                var colInfoList = GetColInfos(GetTableType(tableInfo));

                // Rows 1 and 2 are not written. Data starts at row 3, so the number written is
                // rowIndex - 2 (row 3 gives "1").
                int row = 3;
                // An existing sheet with the same name is reused, otherwise a new sheet is added.
                var ws = wb.Worksheets[tableInfo.SheetName] ?? wb.Worksheets.Add(tableInfo.SheetName);

                // 既存の列名から列情報を取得して更新する
                while (ws.Cells[row, NoIndex].Value != null)
                {
                    // The scan stops at the first row whose number cell is empty. Rows after a gap
                    // are not read, and new columns are written starting at that empty row.
                    var col = ws.Cells[row, ColNameIndex].Value?.ToString() ?? "";
                    // Matching uses ColName, which is the ColumnAttribute name or else the
                    // property name.
                    var colInfo = colInfoList.FirstOrDefault(x => x.ColName == col);
                    if (colInfo != null)
                    {
                        WriteExcelRow(ws, row, colInfo, tableInfo);
                        // Removing each matched entry leaves only the columns not yet on the sheet
                        // for the append loop. Sheet rows whose name no longer matches are
                        // skipped, not deleted.
                        colInfoList.Remove(colInfo);
                    }
                    row++;
                }

                #region 新規列を追記する
                // New columns are appended in the order GetProperties returned them.
                foreach (var colInfo in colInfoList)
                {
                    WriteExcelRow(ws, row, colInfo, tableInfo);
                    row++;
                }
                #endregion

                #region 列幅を自動調整する
                // Only the two viewer-name columns, the column-name column and the DB-type column
                // are auto-fitted.
                ws.Column(ViewerNameIndex).AutoFit();
                ws.Column(ViewerEnNameIndex).AutoFit();
                ws.Column(ColNameIndex).AutoFit();
                ws.Column(DbTypeIndex).AutoFit();
                #endregion
            })).IfFalseThenException();
    }

    /// <summary>
    /// テーブルの1行を書く
    /// </summary>
    /// <param name="ws"></param>
    /// <param name="rowIndex"></param>
    /// <param name="colInfo"></param>
    private static void WriteExcelRow(ExcelWorksheet ws, int rowIndex, ColInfo colInfo, TableInfo tableInfo)
    {
        //prop nameが一致する項目がDataSourceに存在する場合は情報をフィルする
        //・Viewer名
        //・Viewer名(En)

        //行No
        ws.Cells[rowIndex, NoIndex].Style.SetBackColor(Color.FromArgb(217, 217, 217));

        // 罫線を引く
        for (int i = 1;i <= ColCount;i++)
        {
            // Each of the ColCount cells in the row gets a thin border, including the remarks
            // column.
            ws.Cells[rowIndex, i].Style.Border.BorderAround(ExcelBorderStyle.Thin);
        }

        // The names stay empty when the columns class has no property with this name or no
        // GridDisplayAttributeBase on it.
        string viewerName = "";
        string viewerEnName = "";
        // The lookup here uses the property name (colInfo.Name), not the DB column name.
        var prop = tableInfo.ColumnsClassType.GetProperties().FirstOrDefault(x => x.Name == colInfo.Name);
        if (prop != null)
        {
            var attr = prop.GetCustomAttribute<GridDisplayAttributeBase>();
            if (attr != null)
            {
                // The same attribute supplies both headers, selected by the "JP" and "EN"
                // arguments.
                viewerName = attr.GetHeader(tableInfo.ColumnsClassType, "JP");
                viewerEnName = attr.GetHeader(tableInfo.ColumnsClassType, "EN");
            }
        }

        //行No
        ws.WriteCell(rowIndex, NoIndex, (rowIndex - 2).ToString());

        //Viewer名
        if (ws.Cells[rowIndex, ViewerNameIndex].Value == null)
        {
            // The name is written only into an empty cell, so text already in the cell is kept. An
            // empty name is still written when the cell is empty.
            ws.WriteCell(rowIndex, ViewerNameIndex, viewerName);
        }

        //Viewer名(En)
        if (ws.Cells[rowIndex, ViewerEnNameIndex].Value == null)
        {
            ws.WriteCell(rowIndex, ViewerEnNameIndex, viewerEnName);
        }

        //プロパティ名
        ws.WriteCell(rowIndex, ColNameIndex, colInfo.ColName);

        //DB型
        if (ws.Cells[rowIndex, DbTypeIndex].Value == null)
        {
            // The DB type is also written only when empty, so a changed DbType in code does not
            // update rows already listed.
            ws.WriteCell(rowIndex, DbTypeIndex, colInfo.DbType);
        }
    }

    /// <summary>項番列インデックス</summary>
    private static int NoIndex => 1;

    /// <summary>Viewer表示名列インデックス</summary>
    private static int ViewerNameIndex => 2;

    /// <summary>Viewer表示名Eng列インデックス</summary>
    private static int ViewerEnNameIndex => 3;

    /// <summary>列プロパティ名列インデックス</summary>
    private static int ColNameIndex => 4;

    /// <summary>列DB型列インデックス</summary>
    private static int DbTypeIndex => 5;

    /// <summary>備考列インデックス</summary>
    private static int RemarksIndex => 6;

    /// <summary>列数</summary>
    private static int ColCount => 6;

    /// <summary>
    /// データソースクラスの列名リストを取得する
    /// </summary>
    /// <param name="t"></param>
    /// <returns></returns>
    private static List<ColInfo> GetColInfos(Type t)
    {
        // GetProperties returns public properties only, so only those can become columns.
        var properties = t.GetProperties();
        var colInfolist = new List<ColInfo>();
        foreach (var prop in properties)
        {
            var attr = prop.GetCustomAttribute<ColumnAttribute>();
            if (attr != null)
            {
                // Example: [Column(Name="X")] on property Y gives Name "Y" and ColName "X".
                // Without a Name, both fields are "Y".
                var name = attr.Name ?? prop.Name;
                var dbType = attr.DbType ?? "";
                colInfolist.Add(new(prop.Name, name, dbType));
            }
        }
        // Properties without ColumnAttribute are left out of the list.
        return colInfolist;
    }

    /// <summary>
    /// 列情報
    /// </summary>
    record ColInfo(string Name, string ColName, string DbType)
    {
    }

    #region 文字列処理
    /// <summary>
    /// 指定した番号の文字列を取得する
    /// </summary>
    /// <param name="no"></param>
    /// <returns></returns>
    private static string ResStr(int no)
    {
        // Entries are looked up by this class's section name and a number. Here 1 is the progress
        // caption and 2 is the completion message.
        return Program.ResStr.Get("ReplicationDbInfoExtractSeq", no);
    }
    #endregion
}
