/*
 * Fetches process-end records, keys them by date and turns them into per-day counts for a graph
 * and into Excel sheets built from a template workbook. RefreshData comes first: with resetAxis it
 * reruns the search into CurrentEndData, then CreateVolumeData rebuilds CurrentVolumes from those
 * records. GraphValue, CreateAggregateSheet and DataOutput all read CurrentVolumes. Grouping
 * merges records whose info matches, pads every group with empty counts for every day and orders
 * days ascending. Graph values then choose a display name per group and sort each day's names by
 * count. Excel failures are shown in a message box and reported as false.
 */
using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.Linq;
using System.Threading;
using Ralvero.Common.Data;
using Ralvero.Common.UI;
using Ralvero.Common.Data.EPPlus;
using Ralvero.VALVARIO.KMLib;
using Ralvero.VALVARIO.KMLib.Operation;
using Ralvero.VALVARIO.KMLib.Work;
using GalleVio.AzureDb;
using OfficeOpenXml;
using GalleVio;
using static Ralvero.VALVARIO.KMV.Program;

namespace Ralvero.VALVARIO.KMV.Controls.VolumeViews
{
    /// <summary>
    /// 稼働数集計データ用クラス
    /// </summary>
    internal partial class VolumeViewData
    {
        /// <summary>
        /// Template workbook name, resolved under the executable's resource folder by
        /// ModelXlsFullPath; both Excel paths start from this template.
        /// </summary>
        const string ModelXlsPath = "Volumes.xlsx";
        
        static string ModelXlsFullPath
            => Program.ExeResourcesPath + "\\" + ModelXlsPath;

        /// <summary>
        /// Raw records from the last search; replaced only when RefreshData runs with resetAxis,
        /// otherwise reused when volumes are rebuilt.
        /// </summary>
        public List<ProcessEnd> CurrentEndData { get; set; } = new List<ProcessEnd>();

        public LoadResultConfig Config { get; set; }
        public int         CurrentPathIndex
        {
            get; set;
        }

        /// <summary>
        /// Date-keyed records rebuilt by CreateVolumeData; null until the first refresh, so it must
        /// be built before GraphValue or the Excel methods run.
        /// </summary>
        Dictionary<DateTime, List<ProcessEnd>> CurrentVolumes { get; set; }

        public int DataXLimit
        {
            get
            {
                // Number of date keys plus two, so 5 days give 7; no data still gives 2.
                return (CurrentVolumes?.Count ?? 0) + 2;
            }
        }

        public List<int> PathIndexes
        {
            get
            {
                // Only index 0 is offered, in a new list on each access.
                return new List<int>
                {
                    0,
                };
            }
        }

        void CreateVolumeData(LoadResult result)
        {
            // Reads CurrentEndData, so a search must have filled it first.
            CurrentVolumes = result.GetCountUpProcessEnd(CurrentEndData);
        }

        /// <summary>
        /// Builds one string row per record in fixed column order: date text, time as a TEXT
        /// formula, system number, then the remaining fields, three time values and the work ID
        /// columns.
        /// </summary>
        List<List<string>> CreateWriteData(Dictionary<DateTime, List<ProcessEnd>> ends)
        {
            var items = new List<List<string>>();

            foreach (var day in ends.Keys)
            {
                foreach (var end in ends[day])
                {
                    // A missing cycle time counts as 0, so the third time column becomes minus the
                    // cut time; a cut of 12.5 gives -12.5.
                    var cycleTime = end.CycleTime ?? 0;
                    var cutTime = end.CutTime;

                    //開始日時、開始時刻、システム番号、ワーク番号、ワーク名、工程名、NCプログラム番号
                    var data = new List<string>
                    {
                        end.StartDate.ToYYYYMMDD(),
                        ToExcelTextFuncStr(end.StartDate.ToHHMMSS()),
                        end.SystemNo.ToString(),
                        end.WorkPartsNo,
                        end.WorkPartsName,
                        end.ProcessName,
                        end.MainPrgNo,
                        end.EquipmentName,
                        end.LineName,
                        end.Building,
                        end.Factory,
                        end.Company,
                        end.Country,
                        end.CommentCount,
                        cycleTime.Round(3).ToString(),
                        cutTime.Round(3).ToString(),
                        (cycleTime - cutTime).Round(3).ToString(),
                    };
                    // The pipe-separated WorkId is padded with ten blanks and cut to WorkIdCount,
                    // so every row gets exactly ten ID columns; "A|B" becomes A, B and eight empty
                    // strings, and parts beyond ten are dropped.
                    data.AddRange(
                        end.WorkId.Split('|')
                            .Concat(10.Times(_ => ""))
                            .Take(VolumeSheet.WorkIdCount)
                    );
                    items.Add(data);
                }
            }

            // Rows sort by date text, then time text, then system number text, all ordinal;
            // because the number is compared as text, "10" sorts before "9".
            items.Sort((x, y) =>
                x[0].Equals(y[0]).Not() ? string.Compare(x[0], y[0], StringComparison.Ordinal) :
                x[1].Equals(y[1]).Not() ? string.Compare(x[1], y[1], StringComparison.Ordinal) :
                    string.Compare(x[2], y[2], StringComparison.Ordinal)
            );
            return items;
        }

        static class VolumeAggSheet
        {
            public const int DateStartClm = 12;
            public const int HeaderRow = 2;
            public const int DataStartRow = 3;
            public const int DataStartClm = 2;
            public const int InfoEndClm = 12;
        }
        static class VolumeSheet
        {
            /// <summary>
            /// Fixed count of work ID columns appended to each row in CreateWriteData, which keeps
            /// every row the same length.
            /// </summary>
            public const int WorkIdCount = 10;
        }

        public bool CreateAggregateSheet(Action<ExcelWorksheet> onCreatedAct, double yMax)
        {
            try
            {
                var succ = false;
                // Writes into a temporary copy of the template; succ is captured by the callback
                // so the result of the volume write is returned once the callback has run.
                Ralvero.VALVARIO.KMLib.AnyClass.WriteTempExcel(wb =>
                {
                    var sheet = wb.Worksheets[2];
                    succ = WriteWorksheetVolume(sheet, CurrentVolumes, yMax, true);
                    // The caller receives the sheet only when writing succeeded; the final true
                    // argument sets this path apart from file output, which passes false.
                    if(succ) onCreatedAct(sheet);
                },
                ModelXlsFullPath
                );
                return succ;
            }
            catch (Exception ex)
            {
                // Any exception, including one thrown by onCreatedAct, is shown to the user and
                // reported as false.
                ShowErrMsgBox(ex);
                return false;
            }
        }

        public bool DataOutput(string fileFullPath, double yMax)
        {
            try
            {
                // A false result is turned into an exception so it takes the same message box and
                // false return as other failures.
                if (WriteWorkBook(fileFullPath, CurrentVolumes, yMax).Not())
                    ThrowException();
                return true;
            }
            catch (Exception ex)
            {
                ShowErrMsgBox(ex);
                return false;
            }
        }



        /// <summary>
        /// 工程＋データ表示設定単位
        /// </summary>
        /// <param name="config">LoadResultConfig</param>
        /// <param name="items">稼働データ</param>
        static List<Volume> GetVolumesForProcessEnd(LoadResultConfig config, Dictionary<DateTime, List<ProcessEnd>> items)
        {
            // A root entry is added first and gets an empty count for every day; it sits in the
            // list like any other entry, so a record whose info matches it is counted there.
            var volumes = new List<Volume>();
            var root = new Volume();
            volumes.Add(root);

            // Target machines are copied once into MachineInfoForOperation objects and shared by
            // every Volume.FromProcessEnd call.
            var targetMcs = config.GetTargetMcs().Select(x =>
            {
                var mc = new MachineInfoForOperation();
                mc.CopyFrom(x);
                return mc;
            }).ToList();

            foreach (var kv in items)
            {
                var day = kv.Key;
                root.Count[day] = new VolumeCount();

                foreach (var end in kv.Value)
                {
                    var cand = Volume.FromProcessEnd(end, config.DispVolumeAggregateType, targetMcs);
                    // Lookup is a linear scan, so cost grows with the number of groups times the
                    // number of records.
                    var found = volumes.FirstOrDefault(x => Volume.EqualsInfo(x, cand));
                    if (found == null)
                    {
                        volumes.Add(cand);
                        found = cand;
                    }
                    // Adds the record's CommentCount to the matched group on that record's day.
                    found.CountUp(day, end.CommentCount);
                }
            }
            // Sorting by ProcessStr moves the root entry by its own ProcessStr instead of keeping
            // it first; List.Sort is unstable, so ties may reorder.
            volumes.Sort((x, y) => string.Compare(x.ProcessStr, y.ProcessStr, StringComparison.Ordinal));
            
            // Missing days are filled in so every group carries the same set of date keys.
            return ValidateVolumeData(items.Keys.ToList(), volumes);
        }

        /// <summary>
        /// Gives each entry a count for every key day, inserting empty counts where missing, and
        /// rebuilds its Count in ascending date order; with keys day 1 and day 2 and data only on
        /// day 2, day 1 gets an empty count ahead of it. Entries are changed in place and returned
        /// in the same order.
        /// </summary>
        static List<Volume> ValidateVolumeData(List<DateTime> keys, List<Volume> values)
        {
            var items = new List<Volume>();
            foreach (var item in values)
            {
                foreach (var key in keys)
                {
                    if (item.Count.ContainsKey(key).Not())
                        item.Count[key] = new VolumeCount();
                }
                var list = item.Count.ToList();
                list.Sort((x, y) => x.Key.CompareTo(y.Key));
                item.Count = list.ToDictionary();
                items.Add(item);
            }
            return items;
        }

        /// <summary>
        /// 工程＋データ表示設定単位
        /// </summary>
        /// <param name="config">LoadResultConfig</param>
        /// <param name="items">稼働データ</param>
        static List<Volume> GetVolumes(LoadResultConfig config, Dictionary<DateTime, List<Operation>> items)
        {
            var volumes = new List<Volume>();
            var root = new Volume();
            volumes.Add(root);

            foreach (var kv in items)
            {
                var day = kv.Key;
                root.Count[day] = new VolumeCount();

                foreach (var op in kv.Value)
                {
                    var cand = Volume.FromOperation(op, config.DispVolumeAggregateType);
                    var found = volumes.FirstOrDefault(x => Volume.EqualsInfo(x, cand));
                    if (found == null)
                    {
                        volumes.Add(cand);
                        found = cand;
                    }
                    found.CountUp(day, op.VolumeCount);
                }
            }
            volumes.Sort((x, y) => string.Compare(x.ProcessStr, y.ProcessStr, StringComparison.Ordinal));
            return ValidateVolumeData(items.Keys.ToList(), volumes);
        }

        /// <summary>
        /// 「NCプログラム名／設備名」毎稼働数を取得
        /// </summary>
        public Dictionary<DateTime, Dictionary<string, VolumeCount>> GraphValue()
        {
            // Needs both Config and CurrentVolumes to be set.
            return VolumesForGraphFromProcessEnd(Config, CurrentVolumes);
        }

        /// <summary>
        /// 工程＋データ表示設定単位
        /// </summary>
        /// <param name="config">LoadResultConfig</param>
        /// <param name="items">稼働データ</param>
        public static Dictionary<DateTime, Dictionary<string, VolumeCount>> VolumesForGraphFromProcessEnd(LoadResultConfig config, Dictionary<DateTime, List<ProcessEnd>> items)
        {
            // Regroups by day, then by display name: the machine name, or ProcessStrMcName under
            // 工程別. Counts of entries that share a name are summed.
            var volumes = GetVolumesForProcessEnd(config, items);

            var vol = new Dictionary<DateTime, Dictionary<string, VolumeCount>>();
            foreach (var item in volumes)
            {
                foreach (var kv in item.Count)
                {
                    if (vol.ContainsKey(kv.Key).Not())
                        vol[kv.Key] = new Dictionary<string, VolumeCount>();

                    var names = vol[kv.Key];
                    // Only positive counts create a name, so a day with no activity still appears
                    // as a key but maps to an empty dictionary.
                    if (0 < kv.Value.Count)
                    {
                        var name = item.McInfo.Name;
                        if(config.DispVolumeAggregateType == AggregateType.工程別)
                        {
                            name = item.ProcessStrMcName;
                        }
                        if (names.ContainsKey(name).Not())
                            names[name] = new VolumeCount();

                        names[name].Add(kv.Value);
                    }
                }
            }
            return SortVolume(vol);
        }

        /// <param name="config">LoadResultConfig</param>
        /// <param name="items">稼働データ</param>
        public static Dictionary<DateTime, Dictionary<string, VolumeCount>> VolumesForGraph(LoadResultConfig config, Dictionary<DateTime, List<Operation>> items)
        {
            // Same regrouping as VolumesForGraphFromProcessEnd, over Operation groups built by
            // GetVolumes.
            var volumes = GetVolumes(config, items);

            var vol = new Dictionary<DateTime, Dictionary<string, VolumeCount>>();
            foreach (var item in volumes)
            {
                foreach (var kv in item.Count)
                {
                    if (vol.ContainsKey(kv.Key).Not())
                        vol[kv.Key] = new Dictionary<string, VolumeCount>();

                    var names = vol[kv.Key];
                    if (0 < kv.Value.Count)
                    {
                        var name = item.McInfo.Name;
                        if(config.DispVolumeAggregateType == AggregateType.工程別)
                        {
                            name = item.ProcessStrMcName;
                        }
                        if (names.ContainsKey(name).Not())
                            names[name] = new VolumeCount();

                        names[name].Add(kv.Value);
                    }
                }
            }
            return SortVolume(vol);
        }

        /// <summary>
        /// Orders each day's names by count descending, so counts 3, 7, 5 become 7, 5, 3; when
        /// Equals reports two counts equal, names are compared ordinally ignoring case.
        /// </summary>
        static Dictionary<DateTime, Dictionary<string, VolumeCount>> SortVolume(Dictionary<DateTime, Dictionary<string, VolumeCount>> vol)
        {
            var ret = new Dictionary<DateTime, Dictionary<string, VolumeCount>>();
            foreach (var day in vol.Keys)
            {
                var list = vol[day].ToList();
                list.Sort((x, y) =>
                {
                    if (y.Value.Equals(x.Value).Not())
                        return y.Value.Count.CompareTo(x.Value.Count);
                    return string.Compare(x.Key, y.Key, StringComparison.OrdinalIgnoreCase);
                });
                // The sorted pairs are rebuilt into a dictionary in that order for the day.
                ret[day] = list.ToDictionary();
            }
            return ret;
        }

        /// <summary>
        /// 対象MCの稼働数量をExcel出力用に集計
        /// </summary>
        bool WriteWorkBook(string fileFullPath, Dictionary<DateTime, List<ProcessEnd>> ends, double yMax)
        {
            // Writes to fileFullPath from the template: worksheet 1 receives the detail rows and
            // worksheet 2 the volumes. A failure on either sheet throws inside the callback.
            return ExcelEPPlus.Write(fileFullPath, ModelXlsFullPath, wb =>
            {
                // 工程終了日時
                if (WriteWorksheetEndDate(wb.Worksheets[1], ends).Not())
                    ThrowException();

                // 稼働数推移グラフ
                if (WriteWorksheetVolume(wb.Worksheets[2], ends, yMax, false).Not())
                    ThrowException();
            });
        }

        /// <summary>
        /// 「工程終了日時」シートを作成
        /// </summary>
        bool WriteWorksheetEndDate(ExcelWorksheet sheet, Dictionary<DateTime, List<ProcessEnd>> ends)
        {
            try
            { 
                // Cell (1,1) holds the status text from Config.
                sheet.WriteCell(1, 1, Config.GetStatus);

                var items = CreateWriteData(ends);
                // Rows start at row 5: column 2 holds a running number from 1, column 3 the date
                // text and column 4 the time as a formula, so Excel evaluates the TEXT wrapper.
                for(var idx = 0; idx < items.Count; idx++)
                {
                    sheet.WriteCell(5 + idx, 2, idx + 1);
                    sheet.WriteCell(5 + idx, 3, items[idx][0]);
                    sheet.WriteFormula(5 + idx, 4, items[idx][1]);
                }
                // With no rows the block write is skipped, since items[0] would not exist.
                if (items.Count == 0)
                    return true;

                // The block holds every column after date and time: 17 fixed fields plus 10 ID
                // columns minus 2 gives 25 columns, written from row 5, column 5. Every row has
                // that same length.
                var values = new object[items.Count, items[0].Count - 2];
                for(var idx = 0; idx < values.GetLength(0); idx++)
                {
                    for(var idx1 = 0; idx1 < values.GetLength(1); idx1++)
                    {
                        values[idx, idx1] = items[idx][2 + idx1];
                    }
                }
                sheet.WriteRange(5, 5, values);
                return true;
            }
            catch
            {
                // Any exception becomes false, which WriteWorkBook turns into a thrown exception.
                return false;
            }
        }

        /// <summary>
        /// 集計日時を基準にした稼動数集計ログ
        /// </summary>
        /// <param name="result"></param>
        List<ProcessEnd> SearchProcessEnds(LoadResult result)
        {
            // Machine IDs come from result.Config, while the date range comes from the Config
            // property. Results are ordered newest first, and int.MaxValue is passed as the row
            // count.
            var condition = new GalleVio.AzureDb.SearchConditions.ProcessEndSearchCondition();
            //設備の絞込みフラグ
            condition.McIdFilterEnabled = true;
            //m.設備の絞込み条件で指定されている設備IDのみを検索に使う時は true 、設備の絞込み条件を使わない時は false
            condition.SelectedMcIdList = result.Config.GetTargetMcs().Select(x => x.McId).ToList();
            condition.SortColumn = "StartDate";
            condition.Acending = false;
            // With day/night shift times enabled, the range widens by one day on each side, so
            // begin day 10 to end day 12 searches day 9 to day 13.
            if (Config.EnableDayNightShiftTime)
            {
                condition.FromDate = Config.BeginDate.AddDays(-1);
                condition.ToDate = Config.EndDate.AddDays(1);
            }
            else
            {
                condition.FromDate = Config.BeginDate;
                condition.ToDate = Config.EndDate;
            }
            return Service.SearchDwhProcessEnd(condition, int.MaxValue).ResultList;
        }

        /// <summary>
        /// 稼働データを更新
        /// </summary>
        public void RefreshData(LoadResult result, bool resetAxis, ICancellationPending cancel)
        {
            // Runs inside the cancellation wrapper, with memory figures logged before and after.
            // With resetAxis false, only the volumes are rebuilt from the existing CurrentEndData.
            cancel.ForcedCancelableInvoke(() =>
            {
                AddLogProcessInfo();
                Skin.Log(Current.TypeAndMethodName ?? "", log =>
                {
                    if (resetAxis)
                    {
                        CurrentEndData = SearchProcessEnds(result);
                        log.AddLog($"SearchProcessEnds Count={CurrentEndData.Count}");
                    }

                    CreateVolumeData(result);
                });
                AddLogProcessInfo();
            });
        }

        /// <summary>
        /// ガベージコレクションを実行して、
        /// 各メモリ使用情報を記録する。
        /// </summary>
        void AddLogProcessInfo()
        {
            // A full collection runs before reading memory, so GC.GetTotalMemory reports what
            // survives it.
            GC.Collect();

            var gcInfo = $"VolumeViewData ProcessInfo" + Environment.NewLine
                + $"   GC.GetTotalMemory = {GC.GetTotalMemory(false):#,0}byte";

            var proc = Process.GetCurrentProcess();
            // Refresh makes the process figures current; the process object is disposed after
            // logging.
            proc.Refresh();

            AddLog
            (
                gcInfo + Environment.NewLine
                + $"   Process.WorkingSet64 = {proc.WorkingSet64:#,0}byte" + Environment.NewLine
                + $"   Process.VirtualMemorySize = {proc.VirtualMemorySize64:#,0}byte" + Environment.NewLine
                + $"   Process.HandleCount = {proc.HandleCount}" + Environment.NewLine
                + $"   Process.Threads.Count = {proc.Threads.Count}" + Environment.NewLine
                + $"   Current.Thread = {Current.Thread.ManagedThreadId} {Current.Thread.Name}"
                , false
            );
            proc.Dispose();
        }

        /// <summary>
        /// Looks up a resource string keyed by this class name and the given number.
        /// </summary>
        static string ResStr(int no)
            => Program.ResStr.Get(nameof(VolumeViewData), no);

        /// <summary>
        /// Excel用の文字列を TEXT(…,"000000") 関数の文字列にして返す
        /// </summary>
        string ToExcelTextFuncStr(string text)
        {
            // Input 083015 yields TEXT(083015,"000000"), which Excel evaluates as 83015 padded
            // back to six digits, keeping the leading zero.
            return $"TEXT({text},\"000000\")";
        }

    }
}
