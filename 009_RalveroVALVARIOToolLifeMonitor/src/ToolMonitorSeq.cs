/*
 * Backs the tool-life monitor form: it loads settings from a dashboard sequence, or from a default
 * one over ViewerPlugin.Config, and keeps only machines whose major type supports tools. Refresh
 * methods pull machine state, tool-life lists, tool-life resets and recent process ends from
 * Program.Viewer.Service into in-memory lists, capping how many tools each machine keeps.
 * CreateDgvDatas and GetTargetToolLife read those lists for display, so a refresh must run before
 * them. Edits go into a local Config that is copied back to the dashboard config when the form
 * closes. Enabling tool-life reset asks for confirmation and can turn itself off after a fixed
 * number of minutes on a background work item.
 */
using Ralvero.Common.Data;
using Ralvero.Common.UI;
using Ralvero.VALVARIO.KMLib;
using Ralvero.VALVARIO.KMLib.AppDashBoards;
using Ralvero.VALVARIO.KMLib.ShareConfigs;
using Ralvero.VALVARIO.KMLib.ToolRelated;
using Ralvero.VALVARIO.KMVL.CalcSchedules;
using Ralvero.VALVARIO.ToolLifeMonitor.Forms;
using Ralvero.VALVARIO.ToolLifeMonitor.LifeCharts;
using Ralvero.VALVARIO.ViewerPluginBase;
using GalleVio;
using GalleVio.AzureDb;
using GalleVio.AzureDb.SearchConditions;
using GalleVio.Mobile;
using GalleVio.ServiceArgses;
using GalleVio.SqlServerModel;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows.Forms;

namespace Ralvero.VALVARIO.ToolLifeMonitor
{
    /// <summary>
    /// ScheduleDbData and ChartsSeq both receive this instance, so they read its selection and
    /// config through it.
    /// </summary>
    internal class ToolMonitorSeq : KMVL.CalcSchedules.IScheduleCalcSeq
    {
        public AppDashboardSeq DashboardSeq { get; } = null;

        public bool IsDashboardApp { get; set; } = false;

        MonitorForm Form { get; }

        public SearchConfig Config { get; set; } = new SearchConfig();

        List<ToolLife> CurrentToolLifeList { get; set; } = new List<ToolLife>();

        List<ToolLifeResetInfo> CurrentToolLifeResetList { get; set; } = new List<ToolLifeResetInfo>();

        public List<MachineInfo> Mcs { get; }

        public Dictionary<string, List<ProcessToolInfo>> ProcessToolInfo { get; private set; } = new Dictionary<string, List<ProcessToolInfo>>();

        public List<McStateDetail> CurrentMcState { get; private set; } = new List<McStateDetail>();

        public DateTime ProcessToolUpdateDate { get; set; }

        internal ScheduleDbData ScheduleDbData { get; }

        public Dictionary<string, ProcessToolInfo> BefoProcessInfos { get; private set; }
            = new Dictionary<string, ProcessToolInfo>();

        public ToolMonitorSeq(AppDashboardSeq appDashboardSeq = null)
        {
            // Built before the rest of the constructor runs, so it must not rely on members set
            // below it.
            ScheduleDbData = new ScheduleDbData(this);

            // A dashboard app is recognised only by a sequence being passed in; standalone use
            // falls back to CreateDefaultSeq.
            IsDashboardApp = null != appDashboardSeq;
            DashboardSeq = appDashboardSeq ?? CreateDefaultSeq();

            DashboardSeq.CreateConfig(() => new SearchConfig());
            DashboardSeq.LoadConfigAct();

            //　周辺工具はPPS機器なので除外
            Mcs = Program.Viewer.GetMachineInfos(true)
                .Where(x => x.MajorType.ToolSupport()).ToList();

            // Config is a copy: changes made while the form is open reach the dashboard config
            // only in FormClosed.
            Config.CopyFrom(DashboardSeq.GetAppConfig());

            // Created after the copy so ChartsSeq gets the loaded settings, and before the form,
            // which is built last because it takes this instance.
            ChartsSeq = new ChartsSeq(this, Config);

            Form = new MonitorForm(this);

            Form.FormClosed += FormClosed;
            // Handlers run in the order they were added, so FormClosed saves the config before
            // this one detaches it, and the save happens once per form.
            Form.FormClosed += (_, _) =>
            {
                Form.FormClosed -= FormClosed;
            };
        }
        /// <summary>
        /// Dashboard instances keep their own values in Config; standalone ones use App.AppValues.
        /// </summary>
        public Common.Data.AppValuesConfig AppValues => IsDashboardApp ? Config.AppValues : App.AppValues;

        public List<MachineInfo> SelectedMcs => SelectedMcInfos;


        /// <summary>
        /// GetProcessToolInfo skips reloading while its last load is younger than this.
        /// </summary>
        public TimeSpan ProcessToolUpdateSpan => 1.Hour();


        public ChartsSeq ChartsSeq { get; }

        /// <summary>
        /// 生産負荷からサービスで取得したもの
        /// </summary>
        /// <param name="args"></param>
        /// <returns></returns>
        public List<AggregateProcessStop> SearchAggregateProcessStop(SearchAggProcessStopArgs args)
        {
            return Program.Viewer.Service.SearchAggregateProcessStop(args);
        }

        public SearchResult<GalleVio.AzureDb.Plugin.IProcessEnd> SearchDwhProcessEnd(GalleVio.AzureDb.SearchConditions.Plugin.IProcessEndSearchCondition condition, int limit, int offset)
         => Program.Viewer.Service.SearchDwhProcessEnd(condition, limit, offset);

        public double ChartMinHour => Config.ChartConfig.ChartMinHour;

        public double ChartMaxHour => Config.ChartConfig.ChartMaxHour;

        /// <summary>
        /// A selected machine is kept if it is marked SameWorkProcessMc or has at least one
        /// schedule; a machine missing from Schedules counts as having none.
        /// </summary>
        public List<MachineInfo> GetTargetMcs()
        {
            List<MachineInfo> mcList = new List<MachineInfo>();
            foreach (var mc in SelectedMcs)
            {
                var schedules = ChartsSeq.Schedules.ValueOrDefault(mc.McId)
                     ?? new List<MachinerySchedule>();

                if (mc.SameWorkProcessMc || schedules.Count > 0)
                {
                    mcList.Add(mc);
                }
            }
            return mcList;
        }

        public List<MachineInfo> SelectedMcInfos
            => Config.SelectedMcs.Count <= 0 ? new List<MachineInfo>()
                : Mcs.Where(x => Config.SelectedMcs.Contains(x.McId)).ToList();

        public List<ToolLife> GetTargetToolLife(string mcId)
        {
            // Only path 0 entries; tools on other paths are left out.
            return CurrentToolLifeList.Where(x => x.McId == mcId && x.PathNo == 0).ToList();
        }

        public Dictionary<ToolLifeRowKey, List<ToolLife>>
           CreateDgvDatas()
        {
            // Keys compare by McInfo and PathNo under default struct equality, so all tools of one
            // machine and path share one row list.
            Dictionary<ToolLifeRowKey, List<ToolLife>> dgvDatas = new Dictionary<ToolLifeRowKey, List<ToolLife>>();

            var mcInfos = SelectedMcInfos;

            // Sorting before the loop adds rows in CompareMachineInfo order.
            mcInfos.Sort(MachineInfo.CompareMachineInfo);

            foreach (var mcInfo in mcInfos)
            {
                var toolLifeList = CurrentToolLifeList
                .Where(x => x.McId == mcInfo.McId).ToList();

                int pathNo = 0;
                // With DataPathNoEnabled the machine's DataPathNo replaces each tool's own path:
                // if DataPathNo is 2, tools on paths 0 and 1 all go to the row for path 2.
                if (mcInfo.DataPathNoEnabled)
                    pathNo = mcInfo.DataPathNo;


                // A selected machine without tools still gets an empty row, so it stays visible.
                if (toolLifeList.Count <= 0)
                {
                    var rowKey = new ToolLifeRowKey()
                    {
                        McInfo = mcInfo,
                        PathNo = pathNo,
                    };

                    dgvDatas.Add(rowKey, new List<ToolLife>());
                    continue;
                }

                foreach (var toolLife in toolLifeList)
                {
                    int lifePathNo = toolLife.PathNo;
                    if (mcInfo.DataPathNoEnabled)
                        lifePathNo = mcInfo.DataPathNo;

                    var rowKey = new ToolLifeRowKey()
                    {
                        McInfo = mcInfo,
                        PathNo = lifePathNo,
                    };

                    if (dgvDatas.ContainsKey(rowKey).Not())
                    {
                        dgvDatas.Add(rowKey, new List<ToolLife>());
                    }


                    dgvDatas[rowKey].Add(toolLife);

                }
            }
            return dgvDatas;
        }

        void FormClosed(object sender, EventArgs e)
        {
            // Writes the edited settings back into the dashboard or plugin config object.
            DashboardSeq.GetAppConfig().CopyFrom(Config);
        }


        public void GetProcessToolInfo(bool forceUpdate)
        {
            // Example: last load at 10:00, a call at 10:40 without force returns at once, while
            // one at 11:01 reloads.
            if (forceUpdate.Not() && (DateTime.Now - ProcessToolUpdateDate) <= ProcessToolUpdateSpan)
            {
                return;
            }

            var info = new ProcessEndSearchCondition()
            {
                Acending = false,
                // UTC変換はサービス側でやるのでローカル時間（JST)
                FromDate = DateTime.Now.AddMonths(-1),

                ToDate = DateTime.Now,

                SortColumn = "StartDate",

                McIdFilterEnabled = true,

                SelectedMcIdList = new List<string>(Config.SelectedMcs),
            };

            var result = Program.Viewer.Service.SearchDwhProcessEnd(info, int.MaxValue, 0);

            Dictionary<string, List<ProcessToolInfo>> list = new Dictionary<string, List<ProcessToolInfo>>();

            // Every selected machine gets an entry up front, so machines without process ends
            // still map to an empty list.
            list.Initialize(Config.SelectedMcs, x => new List<ProcessToolInfo> { });

            foreach (var processEnd in result.ResultList)
            {
                var toolInfo = NameBasedConverter.Clone<ProcessToolInfo>(processEnd);

                // Keeps one entry per distinct EqualsInfo value per machine; each new row is
                // compared with every row kept so far.
                if (list[toolInfo.McId].Any(x => x.EqualsInfo(toolInfo)).Not())
                {
                    list[toolInfo.McId].Add(toolInfo);
                }
            }

            // The dictionary is swapped in whole, and the timestamp is set only once loading has
            // finished, so a failed search leaves both as they were.
            ProcessToolInfo = list;

            ProcessToolUpdateDate = DateTime.Now;
        }

        public void RefreshScheduleProcessData(bool doForceUpdate)
        {
            ScheduleDbData.UpdateData(doForceUpdate);
        }

        public List<ToolLifeResetInfo> GetToolLifeResetInfos() => CurrentToolLifeResetList.ToList();

        public void RefreshToolLifeList()
        {
            // The steps run in order: state first, because UpdateBefoProcessInfo reads
            // CurrentMcState.
            Skin.TryLock(this, () =>
            {
                CurrentMcState = Program.Viewer.Service.GetMcStateDetailList(Config.SelectedMcs);

                CurrentToolLifeList = Program.Viewer.Service.GetToolLifeList(Config.SelectedMcs);

                // The per-machine cap runs before the zero-life filter below, so a machine can end
                // with fewer than Tools.PageToolLimit tools even if it had more with a configured
                // life value.
                ResizeToolLifeList();

                CurrentToolLifeList = CurrentToolLifeList.Where(x => x.DisplayConfigLifeValue > 0).ToList();

                CurrentToolLifeResetList = Program.Viewer.Service.GetToolLifeResetList(Config.SelectedMcs);

                UpdateBefoProcessInfo();
            });
        }

        private void UpdateBefoProcessInfo()
        {
            // Only machines running a program update their entry; the rest keep the last info
            // stored for them, so entries outlive the current run.
            foreach (var mc in CurrentMcState)
            {
                if (mc.OperationType().IsPrgExec(true))
                {
                    var info = new ProcessToolInfo()
                    {
                        WorkPartsNo = mc.PartsNum,
                        ProcessName = mc.ProcessName,
                        MainPrgNo = mc.MainProgramNo,
                    };

                    BefoProcessInfos[mc.McId] = info;
                }
            }
        }

        private void ResizeToolLifeList()
        {
            // Mcの個数で切っていてもスタックするので、色々チューンする
            var catedLifeList = CurrentToolLifeList.GroupBy(x => x.McId)
                .ToDictionary(x => x.Key, x => x.ToList());

            List<ToolLife> resizedList = new List<ToolLife>();

            foreach (var mcId in catedLifeList.Keys.ToList())
            {
                if (catedLifeList[mcId].Count <= Tools.PageToolLimit)
                {
                    resizedList.AddRange(catedLifeList[mcId]);
                    continue;
                }

                var list = catedLifeList[mcId];

                // Example: with a limit of 50, a machine with 80 tools keeps the 50 with the
                // highest LifePercent, while one with 30 keeps all of them.
                resizedList.AddRange(list.OrderByDescending(x => x.LifePercent)
                    .Take(Tools.PageToolLimit));
            }

            CurrentToolLifeList = resizedList;
        }

        public void Show()
        {
            Program.Viewer.AddChildForm(Form);
        }

        public static Func<AppDashboardSeq, Form> GetFormFunc()
        {
            // Each call builds a new sequence bound to the given dashboard and returns its form
            // unshown.
            return seq =>
            {
                ToolMonitorSeq monitorSeq = new ToolMonitorSeq(appDashboardSeq: seq);
                return monitorSeq.Form;
            };
        }

        public void ShowWithShareConfig(ToolLifeMonitorShareConfig shareConfig)
        {
            List<string> mcIds = shareConfig.McIds;

            List<string> accessableMcIds = this.Mcs.Select(x => x.McId).ToList();

            try
            {
                // If the check throws, its message is shown and the method returns before Config
                // or the form is touched.
                ShareFileMngLib.McAccessCheck(mcIds, accessableMcIds, true);
            }
            catch (Exception e)
            {
                Program.ShowErrMsgBox(e.Message);
                return;
            }

            // The selection and sort from the share config are set before the form is added as a
            // child.
            Config.SelectedMcs = mcIds;
            Form.ToolSortItem = shareConfig.ToolSortItem;
            Form.ToolSortOrder = shareConfig.ToolSortOrderItem;

            Program.Viewer.AddChildForm(Form);
        }

        public void ShowSelectMcId(List<string> mcIds)
        {
            List<string> accessableMcIds = this.Mcs.Select(x => x.McId).ToList();

            try
            {
                // Same check and early return as ShowWithShareConfig, without the sort settings.
                ShareFileMngLib.McAccessCheck(mcIds, accessableMcIds, true);
            }
            catch (Exception e)
            {
                Program.ShowErrMsgBox(e.Message);
                return;
            }

            Config.SelectedMcs = mcIds;

            Program.Viewer.AddChildForm(Form);
        }

        AppDashboardSeq CreateDefaultSeq()
        {
            // Standalone instances read and write ViewerPlugin.Config.
            return new AppDashboardSeq()
            {
                GetAppConfig = () => ViewerPlugin.Config
            };
        }

        public void SetToolLifeResetEnabled(bool enabled)
        {
            // すでに有効状態で新規に有効、無効化は不要なので終了
            if (ToolLifeResetEnabled == enabled)
            {
                return;
            }

            // すでに無効化命令が実施中である場合は中断する
            if (ToolLifeResetDisableWork != null)
            {
                // Any change of state cancels the pending auto-disable, so an earlier timer cannot
                // switch off a later enable.
                ToolLifeResetDisableWork.Cancel();
                ToolLifeResetDisableWork = null;
            }


            // 有効化
            if (ToolLifeResetEnabled.Not() && enabled)
            {
                var form = new ToolLifeResetEnabledForm();

                // Enabling needs the user to confirm in this dialog; cancelling leaves the state
                // as it was.
                var result = form.ShowDialogAndDispose();

                // キャンセルはなにもしない
                if (result.IsNotOk())
                {
                    return;
                }

                // Without a time limit, reset stays enabled until it is turned off.
                if (form.IsTimeLimitEnabled)
                {
                    // 指定時間の無効化命令を作り,実行する
                    ToolLifeResetDisableWork = new AsyncWork();

                    ToolLifeResetDisableWork.Start(() =>
                    {
                        // 失敗２度目の無効化が考えられるので、露骨に対変数を作っておきます。
                        var work = ToolLifeResetDisableWork;

                        Program.AddLog(Current.Method, "ToolLifeResetDisableWork START", false);

                        // 指定分待つ
                        work.CancelableSleep(ToolLifeResetEnabledMinutes.Minute());

                        // 待っている間に無効化された場合は知らせないで終了
                        if (work.CancellationPending)
                        {
                            Program.AddLog(Current.Method, "ToolLifeResetDisableWork CANCEL", false);
                            return;
                        }

                        Program.AddLog(Current.Method, "ToolLifeResetDisableWork END", false);

                        // Turns off only after the full wait ends uncancelled, then asks the form
                        // to update its controls to the disabled state.
                        ToolLifeResetEnabled = false;

                        Form?.UpdateCtrl(false);
                    }); ;
                }
            }


            // Set after any timer has started; in the disable case it just stores false.
            ToolLifeResetEnabled = enabled;
        }

        public bool ToolLifeResetEnabled { get; private set; } = false;

        AsyncWork ToolLifeResetDisableWork { get; set; } = null;

        /// <summary>
        /// Fixed at 3 minutes, the wait used by the auto-disable work.
        /// </summary>
        public static int ToolLifeResetEnabledMinutes
        {
            get
            {
                return 3;
            }
        }
    }

    /// <summary>
    /// A struct so two keys built from the same machine and path compare equal as dictionary keys.
    /// </summary>
    internal struct ToolLifeRowKey
    {
        public MachineInfo McInfo { get; set; }
        public int PathNo { get; set; }
    }
}
