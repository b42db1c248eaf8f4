/*
 * Drives the editing of one high-speed sampling setting: starting a new, existing, copied,
 * threshold-only or config-opened edit, loading the run and machine data it needs, saving through
 * the viewer service, and cancelling. StartEdit clones the setting's detail into EditItem and
 * loads the run through SetCutResult. It then raises EditStart so the UI can open the page for the
 * given EditType. EndEdit saves and clears, while Cancel clears after confirmation. Both raise
 * Changed, and Cancel sets IsCancel true. The three sub-sequences get this instance and share its
 * state (EditItem, CurrentMcInfo, CurrentCutResult, Operations, DbSettings, LoggerConfig, graph
 * items); Clear resets only the first four.
 */
using Ralvero.Common;
using Ralvero.Common.Data;
using Ralvero.Common.UI;
using Ralvero.VALVARIO.KMLib;
using Ralvero.VALVARIO.KMLib.CutResults;
using Ralvero.VALVARIO.KMLib.Operation;
using Ralvero.VALVARIO.KMLib.ShareConfigs;
using Ralvero.VALVARIO.KMLib.Work;
using Ralvero.VALVARIO.KMVL;
using Ralvero.VALVARIO.KMVL.Ctrls;
using Ralvero.VALVARIO.ViewerPluginBase;
using GalleVio;
using GalleVio.AzureDb;
using GalleVio.AzureDb.SearchConditions;
using GalleVio.ServiceArgses;
using GalleVio.SqlServerModel;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows.Forms;
using Program = Ralvero.VALVARIO.ViewerPluginBase.Program;

namespace Ralvero.VALVARIO.HighSpeedSamplingPlugin.Edit
{
    internal class EditSeq
    {
        public HighSpeedSamplingDetail EditItem { get; private set; } = null;
        /// <summary>
        /// Backing cache for EditItemMcInfo, so the machine is fetched again only when EditItem
        /// points at a different McId.
        /// </summary>
        MachineInfo EditItemMcInfoCache = null!;
        public MachineInfo EditItemMcInfo
        {
            get
            {
                if (EditItem == null)
                    return null!;

                // null の可能性あり
                return (EditItem.McId != EditItemMcInfoCache?.McId) ? 
                    EditItemMcInfoCache = Program.Viewer.GetMachineInfo(EditItem.McId) :
                    EditItemMcInfoCache;
            }
        }
        public PathSelectSeq PathSelectSeq { get; } = null!;
        public SamplingSettingSeq SamplingSettingSeq { get; } = null!;
        public ThresholdSettingSeq ThresholdSettingSeq { get; } = null!;
        /// <summary>
        /// Rebuilt by CreateGraphItems for the current run; outsiders see it only through
        /// GraphItems.
        /// </summary>
        List<CutResultGraphDisplayItem> _GraphItems { get; } = new();
        /// <summary>
        /// Both events start with an empty handler, so RaiseChanged and RaiseEditStart can invoke
        /// them without a null check.
        /// </summary>
        public event EventHandler<ChangedResultArgs> Changed = (e, x) => { };
        public event EventHandler<EditType> EditStart = (e, x) => { };

        public CutResult CurrentCutResult { get; set; } = null!;
        public MachineInfo CurrentMcInfo { get; set; } = null!;
        internal Operations Operations { get; set; } = null!;
        public List<HighSpeedSamplingSetting> DbSettings { get; set; } = null!;
        internal KMLib.LoggerLib.LoggerConfig LoggerConfig { get; set; } = new();

        public MainForm Form { get; set; } = null!;


        public EditSeq()
        {
            // Each sub-sequence receives this instance, so they read and write the shared edit
            // state through it.
            PathSelectSeq = new(this);
            SamplingSettingSeq = new(this);
            ThresholdSettingSeq = new(this);
        }


        /// <summary>
        /// Returns a new list on each call, so callers can reorder or trim it without touching the
        /// internal list.
        /// </summary>
        public List<CutResultGraphDisplayItem> GraphItems => _GraphItems.ToList();
        public bool IsEditing => EditItem != null;
        public void MainFormDraw() => Form?.Draw(false);


        public void Init()
        {
        }
        public void Term()
        {
        }
        /// <summary>
        /// Starts with no source setting, so StartEdit creates a fresh detail with a new Id and a
        /// 10 ms save span.
        /// </summary>
        public void Create()
        {
            StartEdit(EditType.ProcessSelect);
        }
        /// <summary>
        /// <see cref="PathSelectForm"/> にて編集を開始する。
        /// </summary>
        /// <param name="item"></param>
        public void Edit(HighSpeedSamplingSetting item)
        {
            StartEdit(EditType.PathSelect, item);
        }
        public void EditThreshold(HighSpeedSamplingSetting item)
        {
            StartEdit(EditType.ThresholdSetting, item);
        }
        /// <summary>
        /// Does not go through StartEdit: no run is loaded and EditStart is not raised. The dialog
        /// works on this machine's DbSettings, and on OK its detail is saved through EndEdit using
        /// the CurrentMcInfo set here.
        /// </summary>
        public void EditEnable(HighSpeedSamplingSetting item, MachineInfo targetMcInfo)
        {
            Skin.Progress(ResStr(1), () =>
            {
                DbSettings = Program.Viewer.Service.SearchHighSpeedSamplingSettings(new(targetMcInfo.McId));
            });
            CurrentMcInfo = targetMcInfo;

            EnabledSwitchForm form = new()
            {
                ItemSrc = item,
                Seq = this,
                McInfo = targetMcInfo,
            };
            if (form.ShowDialogAndDispose().IsNotOk())
                return;

            var updated = form.EditItem.Detail;
            EditItem = updated;

            EndEdit();
        }

        public void EditWithCopy(HighSpeedSamplingSetting item)
        {
            // The source setting is cloned before editing so that the caller's object is left
            // unchanged.
            var clone = item.CloneAndCast<HighSpeedSamplingSetting>();

            string copyPrefix = ResString.Language == "JP" ? ResStr(2) : " Copy";
            // The copy gets its own Id so it does not share the source's record, and its name gets
            // a suffix, e.g. "Line A" becomes "Line A Copy" outside JP.
            clone.Detail.Id = Guid.NewGuid().ToString();
            clone.Detail.Name += copyPrefix;

            StartEdit(EditType.PathSelect, clone);
        }

        /// <summary>
        /// Deletes by Id after a Yes/No confirmation, then raises Changed with IsCancel false; the
        /// current EditItem is not touched.
        /// </summary>
        public void Delete(HighSpeedSamplingSetting item)
        {
            var result = MsgBox.ShowTopMost(
                ResStr(3).FormatStr(item.SettingName),
                ResStr(4), MsgBoxButtons.YesNo);
            if (result != MsgBoxButtons.Yes)
                return;

            DeleteHighSpeedSamplingSettingArgs deleteArg = new() 
            { 
                SettingIds= new() { item.Id } 
            };
            Program.Viewer.Service.DeleteHighSpeedSamplingSettings(deleteArg);

            Toast.Show(Form, ResStr(5));
            RaiseChanged();
        }
        void StartEdit(EditType type, HighSpeedSamplingSetting item = null!)
        {
            Skin.Progress(ResStr(6), 
                () =>
                {

                    // EditItem is always a clone, so edits reach the caller's setting only through
                    // Save.
                    EditItem = item?.Detail.CloneAndCast<HighSpeedSamplingDetail>() ??
                        new()
                        {
                            DataSaveSpanMsec = 10,
                        };

                    if (item != null)
                    {
                        var mcInfo = Program.Viewer.GetMachineInfo(item.McId);
                        // This also sets CurrentMcInfo, Operations, DbSettings and the graph
                        // items. If the read fails, only the threshold page, which needs no run,
                        // is opened, and it saves with this machine; the path pages are not.
                        if (!SetCutResult(item.Detail.ProcessStartTime, mcInfo))
                        {
                            if (type != EditType.ThresholdSetting)
                            {
                                // Clearing EditItem leaves IsEditing false; this return exits only
                                // the progress callback, so EditStart is not raised.
                                EditItem = null!;
                                return;
                            }
                            CurrentMcInfo = mcInfo;
                            ReadLoggerConfig(mcInfo);
                        }
                    }
                    else
                        EditItem.Id = Guid.NewGuid().ToString();

                    // Raised inside the progress callback, after the run, machine and settings
                    // have been loaded.
                    RaiseEditStart(type);
                });

        }
        public void EndEdit()
        {
            // Save must run before Clear because it reads EditItem and CurrentMcInfo, which Clear
            // nulls.
            Save();
            Clear();

            RaiseChanged();
        }

        /// <summary>
        /// Works on the DbSettings loaded earlier by SetCutResult or EditEnable. Only entries whose
        /// Id is listed and that are still enabled are switched off, both in memory and in the
        /// update. If nothing matches, the update is sent with an empty list.
        /// </summary>
        public void DisableMeasConfig(List<string> ids) //disable
        {
            UpdateHighSamplingSettingArgs args = new();
            foreach (var item in DbSettings)
            {
                if (!ids.Contains(item.Id) )continue;
                if (!(item.Detail.IsEnabled)) continue;

                item.Detail.IsEnabled = false;
                args.HighSpeedSamplingSettings.Add(HighSpeedSamplingSetting.FromDetail(item.Detail, CurrentMcInfo));
            }

            Skin.Progress(ResStr(7), ()
                => 
            {
                Program.Viewer.Service.UpdateHighSpeedSamplingSettings(args);
            }
            );
        }


        /// <summary>
        /// Sends exactly one setting built from EditItem and CurrentMcInfo, so both must be set, as
        /// they are during an edit or after EditEnable.
        /// </summary>
        public void Save()
        {
            Skin.Progress(ResStr(8),
                () =>
                {
                    UpdateHighSamplingSettingArgs args = new()
                    {
                        HighSpeedSamplingSettings = new()
                        {
                            HighSpeedSamplingSetting.FromDetail(EditItem, CurrentMcInfo!)
                        }
                    };
                    Program.Viewer.Service.UpdateHighSpeedSamplingSettings(args);
                });
        }
        /// <summary>
        /// 編集を破棄して閉じる。（結果を返さない）
        /// </summary>
        public bool Cancel(bool isClosing = false)
        {
            if (EditItem == null)
                return true;

            var result = MsgBox.ShowTopMost(isClosing ? ResStr(9) : ResStr(10),
                ResStr(11), MsgBoxButtons.YesNo);
            if (result != MsgBoxButtons.Yes)
                return false;

            Clear();
            RaiseChanged(true);
            return true;
        }
        /// <summary>
        /// DbSettings, LoggerConfig and the graph items survive this and are replaced on the next
        /// load.
        /// </summary>
        void Clear()
        {
            EditItem = null!;
            CurrentCutResult = null!;
            CurrentMcInfo = null!;
            Operations = null!;
        }

        void RaiseChanged(bool isCancel = false)
            => Changed(this, new()
            {
                IsCancel = isCancel,
            });
        void RaiseEditStart(EditType type)
            => EditStart(this, type);



        /// <summary>
        /// <see cref="CurrentCutResult"/> と <see cref="CurrentMcInfo"/> を設定する。
        /// </summary>
        /// <param name="processBeginDate"></param>
        /// <param name="mcInfo"></param>
        /// <returns></returns>
        public bool SetCutResult(DateTime processBeginDate, MachineInfo mcInfo)
        {
            using CutResultFileReader reader = new(processBeginDate);
            CutResult result = new(mcInfo);
            if (reader.ReadAll(result, mcInfo.McId, false).IsNot()) 
                return false;

            CurrentMcInfo = mcInfo;
            CurrentCutResult = result;

            // Operations is taken from the freshly read result, so it always matches
            // CurrentCutResult.
            Operations = result.GetOperations();

            SearchHighSpeedSamplingSettingArgs searchArgs = new() { McIds = new() { mcInfo.McId } };
            DbSettings = Program.Viewer.Service.SearchHighSpeedSamplingSettings(searchArgs);

            CreateGraphItems();
            ReadLoggerConfig(mcInfo);
            return true;
        }
        /// <summary>
        /// On failure LoggerConfig is reset to a default instance, so a config from a previously
        /// edited machine is not kept.
        /// </summary>
        public bool ReadLoggerConfig(MachineInfo mcInfo)
        {
            var (result, config) = Program.Viewer.DbManager.ReadLoggerConfig(mcInfo.McId);
            if (result == false)
            {
                LoggerConfig = new();
                return false;
            }

            LoggerConfig = config;
            return true;
        }


        /// <summary>
        /// Builds one display item per trend of the current target path. Each starts blue,
        /// auto-scaled and ordered last. A typed trend then copies its properties from the first
        /// configured item with the same trend type.
        /// </summary>
        void CreateGraphItems()
        {
            _GraphItems.Clear();

            var tis = CurrentCutResult.TargetPathResult.TrendInfos(CurrentCutResult);
            var dispConfigItems = KMVL.Program.Viewer.ConfigGraphItem();

            foreach (var ti in tis)
            {
                CutResultGraphDisplayItem dispItem = new()
                {
                    TrendInfo = ti,
                    IsAutoScale = true,
                    Color = System.Drawing.Color.Blue,
                    OrderNumber = int.MaxValue,
                };
                _GraphItems.Add(dispItem);

                if (dispItem.TrendInfo.TrendType.HasValue)
                {
                    var configItem = dispConfigItems
                        .FirstOrDefault(x => x.TrendInfo.TrendType.Equals(
                            dispItem.TrendInfo.TrendType));
                    if (configItem != null)
                        dispItem.CopyConfigProp(configItem);
                }
            }

            // For example, if three trends come back and none is visible after copying the
            // configured properties, the first is made visible so the graph is never empty.
            if (_GraphItems.Any())
            {
                // 表示対象がない場合、最初と同じ処理軌跡の最初を選択する
                if (_GraphItems.Any(x => x.Visible).IsNot())
                    _GraphItems.First().Visible = true;
            }
        }

        /// <summary>
        /// Opens a new setting that already holds the process key and start time. Because an item
        /// is passed, StartEdit loads the run for that start time on this machine.
        /// </summary>
        public void OpenFromConfig(OpenHighSamplingMeasConfig config)
        {
            HighSpeedSamplingSetting setting = new();
            setting.Detail.ProcessStartTime = config.ProcessBeginDate;
            setting.Detail.WorkPartsNo = config.ProcessKey.PartsNum;
            setting.Detail.ProcessName = config.ProcessKey.ProcessName;
            setting.Detail.MainPrgNo = config.ProcessKey.PrgName;
            // McId goes on both objects: StartEdit looks up the machine from the setting, while
            // Save builds the record from the detail.
            setting.Detail.McId = setting.McId = config.McId;

            StartEdit(EditType.PathSelect,setting);
        }

        public List<ProcessStart> SearchProcessStart(ProcessSearchConfig config)
        {
            // Returns the process starts of the one configured machine within the date range,
            // newest first by StartDate.
            var cond = new ProcessStartSearchCondition
            {
                Acending = false,
                SortColumn = "StartDate",
                FromDate = config.StartDate,
                ToDate = config.EndDate,
                McIdFilterEnabled = true,
                SelectedMcIdList = new List<string>() { config.McInfo.McId },
            };
            return Program.Viewer.Service.SearchDwhProcessStart(cond, Int32.MaxValue, 0).ResultList;
        }

        /// <summary>
        /// Resource strings are looked up by this class's name and a per-class number.
        /// </summary>
        static string ResStr(int no) => ViewerPlugin.ResStr.Get(nameof(EditSeq), no);

        internal CutResultSeq ReadCutResult(OperationHighSamplingMeasInfo target)
        {
            // The run is created for the target's begin date on EditItem's machine, so an edit
            // must be active.
            var ha = CutResult.Create(target.CutBeginDate, EditItemMcInfo, new());
            using CutResultFileReader reader = new(ha.BeginDate);
            // Picks the first measurement whose start time is within about one second of the
            // target, e.g. 12.3 s matches a target of 12.9 s.
            var mi = ha.HighSamplingMeasInfos.MeasInfos
                .FirstOrDefault(x => DateTimeMixIn.NearlyEquals(x.MeasStartDate, target.MeasDateTime,
                IntMixIn.Sec(1)));

            if (reader.ReadHighSamplingData(ha, mi).IsNot())
                Program.ThrowException();

            return new CutResultSeq(ha, ha.TargetPathNo, -1);
        }
    }
}
