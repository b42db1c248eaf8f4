/*
 * Builds the right-click menu for one selected history record and runs whichever action the user
 * picks. ShowDialogAndDispose saves the owner window and asks MessageActions for entries chosen by
 * TargetMessage. Each entry pairs a numbered resource string, a callback and an icon. Each
 * callback later casts TargetValue to the record type it needs and usually resolves the machine
 * through McInfo. The caller has to set TargetMessage and TargetValue, and for some actions
 * AllMcs, SearchCondition, TargetValues and the existence dictionaries, before showing the menu,
 * because the entries and their gates are computed at that moment.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using Ralvero.Common;
using Ralvero.Common.Data;
using Ralvero.Common.UI;
using Ralvero.VALVARIO.KMLib;
using Ralvero.VALVARIO.KMLib.AppDashBoards;
using Ralvero.VALVARIO.KMLib.Forms;
using Ralvero.VALVARIO.KMLib.Work;
using Ralvero.VALVARIO.KMV.DataSources;
using Ralvero.VALVARIO.KMV.HistoryDataSearches;
using Ralvero.VALVARIO.KMV.LoadResultForms;
using Ralvero.VALVARIO.KMV.Properties;
using Ralvero.VALVARIO.KMVL.DataColumns;
using GalleVio;
using GalleVio.Ai;
using GalleVio.AzureDb;
using GalleVio.AzureDb.SearchConditions;
using GalleVio.LoadViews;
using GalleVio.ServiceArgses;
using Action = System.Action;
using Resource = Ralvero.VALVARIO.KMV.Properties.Resources;

namespace Ralvero.VALVARIO.KMV.Forms
{
    /// <summary>
    /// Holds the selected record plus the lookup data the menu callbacks need, and turns a
    /// MessageType into a list of runnable actions.
    /// </summary>
    public class HistoryDataMenu
    {
        #region 【Properties】
        /// <summary>
        /// Passed unchanged to NeckProcessSearchConfig.McSearchEnabled when the bottleneck search
        /// is opened.
        /// </summary>
        internal bool McInfoSearchEnabled { get; set; }
        /// <summary>
        /// Its BeginDate and EndDate become the date range of the multi-load equalize, bottleneck
        /// and overlay forms, so it must be set before any of those entries is run.
        /// </summary>
        internal HistorySearchCondition SearchCondition { get; set; }
        /// <summary>
        /// Copied into the bottleneck search's machine list. A null value leaves that list empty
        /// instead of failing.
        /// </summary>
        internal List<MachineInfo> SelectedMcInfos { get; set; }
        /// <summary>
        /// First place searched when a machine id has to be turned into a MachineInfo. It is
        /// dereferenced without a null check in McInfo, the pause lookup and the supplement
        /// download, so it must not be null.
        /// </summary>
        internal List<MachineInfo> AllMcs { get; set; }
        /// <summary>
        /// Keyed by machine id. Get3DActions compares keys ignoring case, and a missing key reads
        /// as false.
        /// </summary>
        public Dictionary<string, bool> ExistMachine3DData { get; set; } = new Dictionary<string, bool>();
        public Dictionary<string, bool> ExistParts3DData { get; set; } = new Dictionary<string, bool>();
        /// <summary>
        /// One flag per machine id and process start time. A true flag for the selected record
        /// enables the single quality download. Any true flag enables the bulk download and decides
        /// which rows it includes.
        /// </summary>
        public Dictionary<QualityDataKey, bool> IsExistQualityDatas { get; set; } = new Dictionary<QualityDataKey, bool>();
        #endregion

        #region 【Public method】
        /// <summary>
        /// Picks which set of entries MessageActions builds. An unmatched value gives an empty
        /// menu.
        /// </summary>
        public MessageType TargetMessage { get; set; }
        /// <summary>
        /// The record the menu acts on. The ProcessEndWithLoads case replaces it with an
        /// end-columns copy, so the callbacks run later see that copy.
        /// </summary>
        public ColumnsBase TargetValue { get; set; }
        /// <summary>
        /// All records for the bulk quality download. The type of its first element decides how the
        /// whole list is cast.
        /// </summary>
        public List<ColumnsBase> TargetValues { get; set; }

        /// <summary>
        /// Set on each show and used only as the parent when writing the crane inspection PDF.
        /// </summary>
        private IWin32Window Owner { get; set; }

        /// <summary>
        /// When present, it is offered the time chart first. A true answer means no separate load
        /// result form is opened.
        /// </summary>
        public AppDashboardSeq DashboardSeq { get; set; }

        /// <summary>
        /// Entries are built here from the current property values. Changes made after this call do
        /// not alter which entries appear, but they do affect what the callbacks read when run.
        /// </summary>
        public void ShowDialogAndDispose(IWin32Window owner)
        {
            Owner = owner;
            var menu = new KmContextMenu(MessageActions(TargetMessage));
            menu.ShowDropDown(true);
        }

        #endregion

        #region 【Private method】

        /// <summary>
        /// Chooses menu entries by message type through the Switch/Case chain. Predicate cases test
        /// the value and constant cases match it. The list keeps insertion order, which is the
        /// order shown in the menu.
        /// </summary>
        private List<KmSelectFormItem<Action>> MessageActions(MessageType target)
        {
            var ret = new List<KmSelectFormItem<Action>>();
            target.Switch()
                .Case(x => x.IsCuttingCondition(), () =>
                {
                    // Opens the cut result at the condition's tool number, unlike the other
                    // process entries, which open at no specific tool.
                    ret.Add(ResStr(1), DisplayCutResultForCuttingCondition, Resource.ProcessData);

                })
                .Case(x => x.IsWeldingCondition(), () =>
                {
                    // Welding conditions open the plain process result. The welding amount entry
                    // is added only when the plugin manager reports support.
                    ret.Add(ResStr(1), DisplayCutResultForProcess, Resource.ProcessData);
                    //SumMcにPluginを持たないため、非表示とする
                    if (Program.PluginMng.WeldingAmountCalcSupport)
                    {
                        ret.Add(ResStr(36), DisplayWeldingAmountCalc, Resource.WeldingAmountCalc);
                    }
                })
                .Case(MessageType.ProcessPause, () =>
                {
                    ret.Add(ResStr(2), DisplayCutResultForProcessPause, Resource.ProcessData);
                })
                .Case(MessageType.Alarm, () =>
                {
                    ret.Add(ResStr(3), DisplayTimeChart, Resource.TimeChart);
                })
                .Case(MessageType.ProcessEnd, () =>
                {
                    ret.AddRange(MessageActionsForProcessEnd(target));
                })
                .Case(MessageType.ProcessEndWithLoads, () =>
                {
                    // Only start columns can be converted. Any other record yields no entries for
                    // this type.
                    var value = TargetValue as ProcessStartColumns;
                    if (value != null)
                    {
                        // Overwrites TargetValue so MessageActionsForProcessEnd and every callback
                        // work on end columns. Passing the original target keeps the energy entry
                        // out, since that check requires ProcessEnd.
                        TargetValue = value.ToEndColmuns();
                        ret.AddRange(MessageActionsForProcessEnd(target));
                    }
                })
                .Case(MessageType.AiAbnormalDetection, () =>
                {
                    ret.Add(ResStr(1), DisplayCutResultForProcess, Resource.ProcessData);
                    ret.Add(ResStr(35), DisplayAiAbnormalDetectionResult, Resource.AiAlarm);
                    ret.Add(ResStr(3), DisplayTimeChart, Resource.TimeChart);
                })
                .Case(MessageType.CuttingChipsChange, () =>
                {
                    ret.Add(ResStr(1), DisplayCutResultForCuttingChipsChange, Resource.ProcessData);
                })
                .Case(MessageType.Aggregate, () =>
                {
                    var value = TargetValue as AggregateColumns;
                    // The energy entry needs at least one watt-meter channel. A record with zero
                    // channels, or one that is not aggregate columns, gets only the time chart.
                    if (value != null && value.WattMeterChCount() >= 1)
                    {
                        ret.Add(ResStr(37), DisplayEnergyForm, Resource.WattMeter);
                    }
                    ret.Add(ResStr(3), DisplayTimeChart, Resource.TimeChart);
                })
                .Case(MessageType.PhotoBe, () =>
                {
                    // Photo entries appear in this order: process result, photo view, photo
                    // download, then drive-recorder view and download when the record is a
                    // drive-recorder one, and finally the judge files when they exist.
                    ret.Add(ResStr(40), DisplayCutResultForPhoto, Resource.ProcessData);
                    ret.Add(ResStr(46), () => ShowPhoto(false), Resource.PhotoWin);
                    ret.Add(ResStr(41), () => DownloadPhotoFile(false), Resource.Photo);

                    var value = TargetValue as PhotoColumns;
                    if (value != null && value.IsDriveRecorder)
                    {
                        ret.Add(ResStr(47), () => ShowPhoto(true), Resource.DriveRecorderWin);
                    }

                    if (value != null && value.IsDriveRecorder)
                    {
                        ret.Add(ResStr(42), () => DownloadPhotoFile(true), Resource.DriveRecorder);
                    }

                    value = TargetValue as PhotoColumns;
                    if (value != null && value.HasJudgeFile)
                    {
                        ret.Add(ResStr(53), DownloadImageJudgeFiles, Resource.ImageJudge);
                    }
                })
                .Case(MessageType.AfterProcessEnd, () =>
                {
                    ret.Add(ResStr(5), DisplayCutResultForProcess, Resource.ProcessData);
                    ret.Add(ResStr(24), OutputProcessDataExcel, Resource.Excel);
                })
                .Case(MessageType.ProcessStopEnd, () =>
                {
                    var value = TargetValue as ProcessStopColumns;
                    // Same rule as the aggregate case: at least one watt-meter channel adds the
                    // energy form ahead of the time chart.
                    if (value != null && value.WattMeterChCount() >= 1)
                    {
                        ret.Add(ResStr(37), DisplayEnergyForm, Resource.WattMeter);
                    }
                    ret.Add(ResStr(3), DisplayTimeChart, Resource.TimeChart);
                })
                .Case(MessageType.ConsumableReset, () =>
                {
                    ret.Add(ResStr(3), DisplayTimeChart, Resource.TimeChart);
                    //工具画像は万が一登録数に抜けがある場合があるので存在有無はBool値で管理する
                    var value = TargetValue as ConsumableChangeColumns;
                    // The photo entry depends on the record's own HasPhoto flag, so no image
                    // request is made while the menu is built.
                    if (value != null && value.HasPhoto)
                    {
                        ret.Add(ResStr(48), ShowConsumableResetImage, Resource.PhotoWin);
                    }
                })
                .Case(MessageType.CraneInspection, () =>
                {
                    ret.Add(ResStr(51), ShowCraneInspectionResult, Resource.CraneInspection);
                    ret.Add(ResStr(52), OutputCraneInspectionResultPdfFile, Resource.PdfFile);
                })
            ;
            return ret;
        }

        /// <summary>
        /// Builds the process-end entries in a fixed order, each behind its own gate. The list is
        /// empty when TargetValue is not end columns. Each McInfo read repeats the machine lookup
        /// and may call the service again.
        /// </summary>
        private List<KmSelectFormItem<Action>> MessageActionsForProcessEnd(MessageType target)
        {
            var ret = new List<KmSelectFormItem<Action>>();
            var processEnd = TargetValue as ProcessEndColumns;
            if (processEnd != null)
            {
                // Needs support from both the machine type and the plugin manager. A null machine
                // counts as unsupported.
                if ((McInfo?.MajorType.CutResultOverlaySupport() ?? false) && Program.PluginMng.CutResultOverlaySupport)
                {
                    ret.Add(ResStr(4), DisplayOverlayForm, Resource.SuperimposeData);
                }
                ret.Add(ResStr(5), DisplayCutResultForProcess, Resource.ProcessData);
                if (McInfo?.MajorType.IsMc() ?? false)
                {
                    ret.Add(ResStr(6), CutResultMultiLoadEqualizeFormForProcessEnd, Resource.CuttingForceStabilized);
                }
                var qualityKey = new QualityDataKey(processEnd.McId, processEnd.StartDate);
                // Uses the flag for this exact machine id and start time. A missing key means no
                // entry, unless the developer debug setting is on.
                if (Program.Config.DeveloperDebug || (IsExistQualityDatas.ContainsKey(qualityKey) && IsExistQualityDatas[qualityKey]))
                {
                    ret.Add(ResStr(7), GetQualityData, Resource.Excel);
                }
                // FirstOrDefault with an identity predicate returns true if any flag is true. An
                // empty dictionary gives false.
                if (Program.Config.DeveloperDebug || IsExistQualityDatas.Values.FirstOrDefault(x => x))
                {
                    ret.Add(ResStr(8), GetAllQualityData, Resource.Excel);
                }
                if (McInfo?.MajorType.IsMc() ?? false)
                {
                    ret.Add(ResStr(9), DisplayNeckProcessForm, Resource.BottleneckSearch);
                }
                ret.Add(ResStr(24), OutputProcessDataExcel, Resource.Excel);
                // Compares against the original message type, so records that came in as
                // ProcessEndWithLoads never get this energy entry.
                if ((target == MessageType.ProcessEnd) && (processEnd.WattMeterChCount() >= 1))
                {
                    ret.Add(ResStr(38), DisplayEnergyForm, Resource.WattMeter);
                }
                ret.AddRange(Get3DActions());
                // The supplement's existence is checked against the service while the menu is
                // built, not when the entry is clicked.
                if ((McInfo?.MajorType.ProcessSupplementSupport() ?? false) && ProcessSupplement.GetExist(processEnd.McId, processEnd.StartDate))
                {
                    ret.Add(ResStr(34), DownloadProcessSupplement, Resource.ProcessSupplement);
                }
                if (McInfo?.MajorType.ProgramEvaluationSupport() ?? false)
                {
                    ret.Add(ResStr(39), DisplayProgramEvaluation, Resource.ProgramEvaluation);
                }
            }
            return ret;
        }

        /// <summary>
        /// Opens the multi-load equalize view for the process's material, program, part and process
        /// name. The view uses the search range, and the selected start time is preselected.
        /// </summary>
        private void CutResultMultiLoadEqualizeFormForProcessEnd()
        {
            var processEnd = TargetValue as ProcessEndColumns;
            if (processEnd != null)
            {
                var config = new CutResultMultiLoadEqualizeConfig();
                var processInfo = new OneDayProcessInfo();
                processInfo.Material = processEnd.Material;
                processInfo.PrgName = processEnd.MainPrgNo;
                processInfo.PartsName = processEnd.WorkPartsName;
                processInfo.PartsNum = processEnd.WorkPartsNo;
                processInfo.ProcessName = processEnd.ProcessName;
                config.TargetMc = McInfo;
                config.TargetProcess = processInfo;
                config.BeginDate = SearchCondition.BeginDate;
                config.EndDate = SearchCondition.EndDate;
                config.SelectedBeginDate = processEnd.StartDate;
                config.Show();
            }
        }

        /// <summary>
        /// Shortcut that resolves the machine from TargetValue through McInfo.
        /// </summary>
        private void DisplayCutResult(DateTime beginDate, int toolNo = -1)
        {
            DisplayCutResult(McInfo, beginDate, toolNo);
        }
        /// <summary>
        /// Starts from a fresh LoadResult whose config is a copy of the global load result
        /// settings, then points it at the given machine. CopyFrom runs first so it cannot
        /// overwrite TargetMc.
        /// </summary>
        private void DisplayCutResult(MachineInfo info, DateTime beginDate, int toolNo = -1)
        {
            var loadResult = new LoadResult();
            ((ConfigBase)loadResult.Config).CopyFrom(Program.Config.LoadResultConfig);
            loadResult.Config.TargetMc = info;
            CutResultMixin.Show(new CutResult(loadResult), beginDate, toolNo, info.McId, -1, -1);
        }
        private void DisplayCutResultForProcess()
        {
            var value = TargetValue as IProcessColumns;
            if (value != null)
            {
                // Any record with a process begin date can use this. Records of other types do
                // nothing.
                DisplayCutResult(value.ProcessBeginDate, -1);
            }
        }

        private void DisplayCutResultForCuttingCondition()
        {
            var condition = TargetValue as CuttingCondition2Columns;
            if (condition != null)
            {
                // A tool number that ToInt cannot convert falls back to -1, the same value the
                // overload uses when no tool is given.
                DisplayCutResult(condition.ProcessBeginDate, condition.ToolNo.ToInt(-1));
            }
        }

        /// <summary>
        /// Finds the last process start before the chip change on the same machine and opens that
        /// process's cut result.
        /// </summary>
        private void DisplayCutResultForCuttingChipsChange()
        {
            var condition = TargetValue as CuttingChipsChangeColumns;
            if (condition != null)
            {
                //工具交換ログからMCと直前の工程開始時刻を取得する。
                //工程開始時刻で結果データを取得する。
                MachineInfo mc = null;
                SearchResult<ProcessStart> processStarts = null;
                // Checked before any query, so a record without a program name only shows a
                // message.
                if (condition.ProgramName.IsNullOrEmpty())
                {
                    MsgBox.Show(string.Format(ResStr(27)), ResStr(28));
                    return;
                }
                // The search runs under a progress display. Its results are passed out through the
                // captured locals processStarts and mc.
                Skin.Progress(ResStr(29), () =>
                {
                    var cond = new ProcessStartSearchCondition
                    {
                        SortColumn = "StartDate",
                        Acending = true,
                        FromDate = condition.Date.AddDays(-7),
                        ToDate = condition.Date.AddDays(7),
                        McIdFilterEnabled = true,
                        SelectedMcIdList = new List<string> { condition.McId }
                    };
                    //工程開始を6時間以上遡る検索を行うとタイムアウトするので、取り敢えず最大値で投げておいてListIndexで絞る
                    processStarts = Program.Service.SearchDwhProcessStart(cond, int.MaxValue, 0);
                    mc = Program.DbManager.GetMcList().FirstOrDefault(x => x.McId.Equals(condition.McId));
                });
                // No results, or a machine id missing from the machine list, ends with a message
                // naming the change time.
                if ((processStarts == null) || (mc == null) || processStarts.Count <= 0)
                {
                    MsgBox.Show(string.Format(ResStr(30), condition.Date.ToYYYYMMDD_HHMMSS()), ResStr(31));
                    return;
                }
                var values = processStarts.ResultList;
                // Default when no start reaches the change time: the latest start in the window.
                ProcessStart target = values.ValueOrDefault(processStarts.Count - 1);
                // Starts are in ascending order. Example: starts at 08:00, 10:00 and 13:00 with a
                // change at 11:00. The 13:00 start is the first at or after 11:00 (i = 2), so the
                // 10:00 start at index 1 is chosen.
                for (var i = 0; i < processStarts.Count; i++)
                {
                    if(values[i].StartDate >= condition.Date)
                    {
                        // If the very first start is already at or after the change, this asks for
                        // index -1 and the message below is shown. If no start reaches the change
                        // time, the loop ends and target stays the last start.
                        target = values.ValueOrDefault(i - 1);
                        break;
                    }
                }
                if (target == null)
                {
                    MsgBox.Show(string.Format(ResStr(32), condition.Date.ToYYYYMMDD_HHMMSS()), ResStr(33));
                    return;
                }
                DisplayCutResult(mc, target.StartDate);
            }
        }

        /// <summary>
        /// Finds the process end record whose start-to-end span covers the pause and opens that
        /// process's cut result. Each failure shows the same error text.
        /// </summary>
        private void DisplayCutResultForProcessPause()
        {
            var source = TargetValue;
            var clm = source as ProcessPauseColumns;
            if (clm != null)
            {
                var cond = new ProcessEndSearchCondition();
                cond.SortColumn = "StartDate";
                // Searches from one day before the pause began up to the pause end for the pause's
                // machine, reading at most 1000 rows sorted by start date.
                cond.FromDate = clm.StartDate.AddDays(-1);
                cond.ToDate = clm.EndDate;
                cond.McIdFilterEnabled = true;
                cond.SelectedMcIdList = new List<string> { clm.McId };
                var processEnds = Program.Service.SearchDwhProcessEnd(cond, 1000, 0);
                if (processEnds.ResultList.IsNullOrEmpty())
                {
                    Program.ShowErrMsgBox(ResStr(10));
                    return;
                }
                // The first record that fully contains the pause wins. Example: a pause from 10:00
                // to 10:20 matches a process running from 09:00 to 11:00 but not one from 10:05 to
                // 11:00.
                var processEnd = processEnds.ResultList.FirstOrDefault(x => x.StartDate <= clm.StartDate && x.EndDate >= clm.EndDate)?.ToColumns();
                if (processEnd == null)
                {
                    Program.ShowErrMsgBox(ResStr(10));
                    return;
                }
                // Looks in AllMcs first. If the machine is not there, the service is queried.
                var mc = AllMcs.FirstOrDefault(x => x.McId == processEnd.McId) ?? Program.Service.GetMcInfo(processEnd.McId)?.ToMachineInfo();
                if (mc == null)
                {
                    Program.ShowErrMsgBox(ResStr(10));
                    return;
                }
                DisplayCutResult(mc, processEnd.StartDate);
            }
        }

        /// <summary>
        /// Opens the cut result of the process that was running when the photo was taken.
        /// </summary>
        private void DisplayCutResultForPhoto()
        {
            var source = TargetValue;
            var condition = source as PhotoColumns;
            if (condition == null) return;

            //工程開始時刻を取得する。
            var (processStarts, mc) = Skin.Progress(ResStr(43), () =>
            {
                // Same ±7 day window and ascending sort as the chip-change lookup, limited to the
                // photo's machine.
                var cond = new ProcessStartSearchCondition { SortColumn = "StartDate", Acending = true, FromDate = condition.Date.AddDays(-7), ToDate = condition.Date.AddDays(7), McIdFilterEnabled = true, SelectedMcIdList = new List<string> { condition.McId } };
                var m = Program.Service.SearchDwhProcessStart(cond, int.MaxValue, 0);
                var i = Program.DbManager.GetMcList().FirstOrDefault(x => x.McId.Equals(condition.McId));
                return (m, i);
            });

            // With ascending order, LastOrDefault gives the latest start at or before the photo
            // time. Example: starts at 08:00 and 10:00 and a photo at 09:30 select 08:00. A photo
            // taken before every start finds nothing.
            var target = processStarts?.ResultList.LastOrDefault(x => x.StartDate <= condition.Date);
            if (target == null || mc == null)
            {
                MsgBox.Show(ResStr(44).FormatStr(condition.Date.ToYYYYMMDD_HHMMSS()), ResStr(45));
                return;
            }
            // mc is only checked for presence here. The result itself opens with the machine
            // resolved by McInfo.
            DisplayCutResult(target.StartDate);
        }

        private void DisplayWeldingAmountCalc()
        {
            var condition = TargetValue as WeldingConditionColumns;
            if (condition != null)
            {
                // Copies the condition's values by property name into the service's welding
                // condition type before handing it to the plugin.
                var weldingCond = Common.Data.NameBasedConverter.Clone<GalleVio.AzureDb.WeldingCondition>(condition);
                Program.PluginMng.ShowWeldingAmountCalc(weldingCond);
            }
        }

        /// <summary>
        /// Opens the bottleneck search for the record's part number over the search range, with the
        /// record's start time preselected.
        /// </summary>
        private void DisplayNeckProcessForm()
        {
            var processEnd = TargetValue as ProcessEndColumns;
            if (processEnd != null)
            {
                var config = new NeckProcessSearchConfig();
                config.McSearchEnabled = McInfoSearchEnabled;
                config.TargetMc = new List<MachineInfo>();
                if (SelectedMcInfos != null)
                {
                    config.TargetMc.AddRange(SelectedMcInfos);
                }
                config.TargetPartsNo = processEnd.WorkPartsNo;
                config.BeginDate = SearchCondition.BeginDate;
                config.EndDate = SearchCondition.EndDate;
                config.SelectedBeginDate = processEnd.StartDate;
                config.Show(false);
            }
        }

        /// <summary>
        /// Plugin overlay view for this process, using the same machine, range and preselected
        /// start as the other process-end forms.
        /// </summary>
        private void DisplayOverlayForm()
        {
            var processEnd = TargetValue as ProcessEndColumns;
            if (processEnd != null)
            {
                var config = new CutResultOverlayConfig();
                config.TargetMc = McInfo;
                config.TargetProcess = processEnd.GetProcessInfo();
                config.BeginDate = SearchCondition.BeginDate;
                config.EndDate = SearchCondition.EndDate;
                config.SelectedBeginDate = processEnd.StartDate;
                Program.PluginMng.ShowCutResultOverlayForm(config, true);
            }
        }

        private void DisplayProgramEvaluation()
        {
            var processEnd = TargetValue as ProcessEndColumns;
            if (processEnd != null)
            {
                Program.PluginMng.ShowProgramEvaluation(McInfo, processEnd.GetProcessInfo(), processEnd.StartDate);
            }
        }

        /// <summary>
        /// Derives a date range from the record type, checked in a fixed order, and opens a time
        /// chart. Records of other types do nothing.
        /// </summary>
        private void DisplayTimeChart()
        {
            var target = TargetValue;
            DateTime from, to;
            var alarm = target as AlarmColumns;
            if (alarm != null)
            {
                // Date truncates to midnight. An alarm from 23:50 to 00:10 the next day therefore
                // gives a range from midnight of the first day to midnight of the second.
                from = alarm.AlarmStartDate.Date;
                to = alarm.AlarmEndDate.Date;
            }
            else
            {
                var aggregate = target as AggregateColumns;
                if (aggregate != null)
                {
                    from = aggregate.AggregateFrom.Date;
                    to = aggregate.AggregateTo.Date;
                }
                else
                {
                    var aiAlarm = target as AiAlarmColumns;
                    if (aiAlarm != null)
                    {
                        from = aiAlarm.StartDate.Date;
                        to = aiAlarm.EndDate.Date;
                    }
                    else
                    {
                        var processStop = target as ProcessStopColumns;
                        if (processStop != null)
                        {
                            from = processStop.StartDate.Date;
                            to = processStop.EndDate.Date;
                        }
                        else 
                        {
                            var consumableChange = target as ConsumableChangeColumns;
                            if (consumableChange != null)
                            {
                                // Unlike the other branches, the change time is used without
                                // truncation, so from and to are the same instant.
                                from = consumableChange.Date;
                                to = consumableChange.Date;
                            }
                            else 
                            {
                                return;
                            }
                        }
                    }
                }
            }

            // McInfo is dereferenced here without a null check.
            var args = new OpenTimeChartActionArgs(McInfo.McId, from, to, DashboardSeq);
            if (DashboardSeq?.OpenTimeChartAction(args) ?? false)
            {
                // ダッシュボード上に表示を行った場合には別るフォームは表示しない
                return;
            }

            // Fallback when no dashboard handles the chart: a load result built from the global
            // settings, set to the derived range and drawn as a time chart.
            var loadResult = new LoadResult();
            ((ConfigBase)loadResult.Config).CopyFrom(Program.Config.LoadResultConfig);
            loadResult.Config.TargetMc = McInfo;
            loadResult.Config.BeginDate = from;
            loadResult.Config.EndDate = to;
            loadResult.Config.GraphType = LoadGraphType.TimeChart;
            LoadResultFormSeq.ShowAndDraw(loadResult, true);
        }

        private void DisplayAiAbnormalDetectionResult()
        {
            var source = TargetValue;
            var condition = source as AiAlarmColumns;
            if (condition != null)
            {
                // The plugin receives the learning result identified by the alarm's name, number
                // and id.
                var key = new LearningResultKey(condition.LearningResultName, condition.LearningResultNo, condition.LearningResultId);
                Program.PluginMng.ShowAbnormalDetectionAiResultForm(key);
            }
        }

        /// <summary>
        /// Returns at most one entry, the machine 3D model download, and only for process-end
        /// records.
        /// </summary>
        private List<KmSelectFormItem<Action>> Get3DActions()
        {
            var ret = new List<KmSelectFormItem<Action>>();
            var processEnd = TargetValue as ProcessEndColumns;
            if (processEnd == null)
            {
                return ret;
            }

            // 対象機番の場合、機械モデルのダウンロードができる
            if (ExistMachine3DData.FirstOrDefault(x => x.Key.EqualsIgnoreCase(processEnd.McId)).Value)
            {
                ret.Add(ResStr(26), () =>
                {
                    // The entry runs every download action the plugin manager returns, each with
                    // the same machine id.
                    foreach (var act in Program.PluginMng.GetDownloadMc3DActions())
                    {
                        act(processEnd.McId);
                    }
                }, Resource.Machine3d);
            }
            return ret;
        }

        /// <summary>
        /// Fills the bulk quality download form from TargetValues. The first element decides
        /// whether the list is cast as end or start columns, and Cast throws if a later element is
        /// of another type. When the first element is neither type, or the list is empty, no values
        /// are assigned before the form is shown.
        /// </summary>
        private void GetAllQualityData()
        {
            var frm = new QualityExcelDlForm();
            var firstData = TargetValues.FirstOrDefault();
            if (firstData is ProcessEndColumns)
            {
                if (Program.Config.DeveloperDebug)
                {
                    frm.Values = TargetValues.Cast<ProcessEndColumns>().ToList();
                }
                else
                {
                    // Outside debug mode, only records whose flag is present and true are kept. A
                    // missing key counts as false.
                    frm.Values = TargetValues.Cast<ProcessEndColumns>().ToList().Where(x => IsExistQualityDatas.TryGetValue(new QualityDataKey(x.McId, x.StartDate), out var exist) && exist).ToList();
                }
            }
            else if (firstData is ProcessStartColumns)
            {
                // Start records are converted to end columns first, and the form is told not to
                // show an end date column.
                frm.WillDisplayEndDateClm = false;
                if (Program.Config.DeveloperDebug)
                {
                    frm.Values = TargetValues.Cast<ProcessStartColumns>().Select(x => x.ToEndColmuns()).ToList();
                }
                else
                {
                    frm.Values = TargetValues.Cast<ProcessStartColumns>().Select(x => x.ToEndColmuns()).ToList().Where(x => IsExistQualityDatas.TryGetValue(new QualityDataKey(x.McId, x.StartDate), out var exist) && exist).ToList();
                }
            }
            frm.ShowDialogAndDispose();

        }

        private void GetQualityData()
        {
            var processEnd = TargetValue as ProcessEndColumns;
            if (processEnd != null)
            {
                var mcId = processEnd.McId;
                var startDate = processEnd.StartDate;
                // Download for this one process, keyed by machine id and start time, with the main
                // form as parent.
                WebServiceMixin.DownloadQualityExcel(Program.MainForm, mcId, startDate);
            }
        }

        private void DownloadProcessSupplement()
        {
            var source = TargetValue;
            var processEnd = source as ProcessEndColumns;
            if (processEnd != null)
            {
                // An unknown machine falls back to an empty MachineInfo, so the download still
                // runs with that object's default MajorType.
                var info = AllMcs.FirstOrDefault(x => x.McId == processEnd.McId) ?? new MachineInfo { };
                var mcId = processEnd.McId;
                var majorType = info.MajorType;
                var processBeginDate = processEnd.StartDate;

                ProcessSupplement.Download(mcId, majorType, processBeginDate);
            }
        }

        /// <summary>
        /// Resolves the machine of the current record on every read: first from AllMcs, then from
        /// the service. A record without a machine id is looked up with an empty id.
        /// </summary>
        private MachineInfo McInfo
        {
            get
            {
                var mcId = (TargetValue as IMcColumns)?.McId ?? "";
                var machine = AllMcs.FirstOrDefault(x => x.McId == mcId);
                if (machine == null)
                {
                    var info = Program.Service.GetMcInfo(mcId);
                    machine = info.ToMachineInfo();
                }
                return machine;
            }
        }

        private void OutputProcessDataExcel()
        {
            var process = TargetValue as IProcessColumns;
            if (process == null) return;

            var result = new CutResult(McInfo);
            // The reader opens by process begin date and is disposed before the output form
            // appears. ReadAll's result goes through IfFalseThenException first.
            using (var reader = new CutResultFileReader(process.ProcessBeginDate))
            {
                reader.ReadAll(result, process.McId, true).IfFalseThenException();
            }
            new OutputCutResultForm(result).ShowDialogAndDispose();
        }

        private void DisplayEnergyForm()
        {
            // Any record exposing watt-meter columns can be shown. Other types do nothing.
            var columns = TargetValue as IWattMeterColumns;
            if (columns != null)
            {
                new EnergyForm { Info = columns }.ShowDialogAndDispose();
            }
        }

        private void DownloadPhotoFile(bool isDriveRecorder)
        {
            // A record that is not photo columns is passed on as null.
            HistoryDataPhotoSeq.DownloadPhotoFile(isDriveRecorder, TargetValue as PhotoColumns);
        }

        private void DownloadImageJudgeFiles()
        {
            HistoryDataPhotoSeq.DownloadJudgeFiles(TargetValue as PhotoColumns);
        }

        private void ShowPhoto(bool isDriveRecorder)
        {
            HistoryDataPhotoSeq.ShowPhoto(isDriveRecorder, TargetValue as PhotoColumns);
        }

        /// <summary>
        /// 工具交換時の工具画像を取得する
        /// </summary>
        private byte[] GetConsumableResetImage(ConsumableChangeColumns consumableChange)
        {
            if (consumableChange == null)
            {
                Program.ThrowCancel();
            }
            // The image is requested by machine id and the consumable reset log id, under a
            // progress display.
            var img = Skin.Progress(ResStr(49), () =>
                Program.Service.GetConsumableResetImage(
                    new GetConsumableResetImageArgs { McId = consumableChange.McId, ResetLogId = consumableChange.Id }));
            if(!img.Exist)
            {
                Program.ThrowException(ResStr(50));
            }
            return img.Bytes;
        }

        /// <summary>
        /// 工程で工具交換がされたときの工具画像を表示する
        /// </summary>
        public void ShowConsumableResetImage()
        {
            var consumableChange = TargetValue as ConsumableChangeColumns;
            var bytes = GetConsumableResetImage(consumableChange);
            // A timestamped file name keeps each view in its own file. Creating the directory
            // first covers a missing temp folder before the bytes are written and the path is
            // handed to Process.Start.
            var fileInfo = TempDir.GetFile(DateTime.Now.ToYYMMDD_HHMMSSFFF(true) + ".jpg");
            fileInfo.Directory?.Create();
            fileInfo.WriteAllBytes(bytes);
            System.Diagnostics.Process.Start(fileInfo.FullName);
        }

        /// <summary>
        /// A subfolder named after this class inside the application's temp directory.
        /// </summary>
        private static DirectoryInfo TempDir => App.TempDir.ToDir().GetDirectory(nameof(HistoryDataMenu));

        private void ShowCraneInspectionResult()
        {
            var collumns = TargetValue as CraneInspectionColumns;
            if (collumns == null)
            {
                Program.ThrowCancel();
            }
            var frm = new CraneInspectionResultForm(collumns.Soruce);
            // Copying back happens only after IfNotOkThenCancel. The edited inspection is then
            // written into the record's own source object, so the listed record reflects the
            // edits.
            frm.ShowDialog().IfNotOkThenCancel();
            collumns.Soruce.CopyFrom(frm.Insp);
        }

        private void OutputCraneInspectionResultPdfFile()
        {
            var collumns = TargetValue as CraneInspectionColumns;
            if (collumns == null)
            {
                Program.ThrowCancel();
            }
            // Writes the PDF for the record's inspection, using the stored Owner window as parent.
            var seq = new CraneInspectionPdfSeq(collumns.Soruce);
            seq.OutputPdf(Owner);
        }

        private static string ResStr(int no)
        {
            // All labels and messages come from the "HistoryDataMenu" section of the resource
            // strings, selected by number.
            return Program.ResStr.Get("HistoryDataMenu", no);
        }
        #endregion
    }
}
