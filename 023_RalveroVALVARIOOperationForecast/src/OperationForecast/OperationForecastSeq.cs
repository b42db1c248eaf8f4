using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.Linq;
using System.Threading.Tasks;
using System.Windows.Forms;
using GalleVio;
using GalleVio.ServiceArgses;
using GalleVio.SqlServerModel;
using Ralvero.Common.Data;
using Ralvero.VALVARIO.KMLib;
using Ralvero.VALVARIO.KMLib.AppDashBoards;
using Ralvero.VALVARIO.KMLib.Forms;
using Ralvero.VALVARIO.KMLib.OperationForecasts;
using Ralvero.VALVARIO.KMVL.CalcSchedules;
using Ralvero.VALVARIO.OperationForecastPlugin.Schedules;
using Ralvero.VALVARIO.ViewerPluginBase;

namespace Ralvero.VALVARIO.OperationForecastPlugin.OperationForecast
{
    /// <summary>
    /// 干渉発生・作業順番予測: the selected machines' states forecast by the models of their running processes,
    /// in the order their operators' work comes, and their schedules (each model repeated from the running
    /// process's start) between the chart's ends.
    /// </summary>
    public class OperationForecastSeq : IScheduleCalcSeq
    {
        private readonly OperationForecastForm _form;
        private readonly Timer _timer = new Timer() { Interval = 60 * 1000 };

        public OperationForecastSeq(OperationForecastForm form, AppDashboardSeq dashboardSeq)
        {
            _form = form;
            IsDashboardApp = dashboardSeq != null;
            DashboardSeq = dashboardSeq ?? new AppDashboardSeq() { GetAppConfig = () => ViewerPlugin.Config.OperationForecast };
            DashboardSeq.CreateConfig(() => new OperationForecastConfig());
            DashboardSeq.LoadConfigAct();
            Config.CopyFrom(AppConfig);
            _timer.Tick += (_, _) => Refresh();
        }

        public OperationForecastConfig Config { get; } = new OperationForecastConfig();

        public bool IsDashboardApp { get; }

        public AppDashboardSeq DashboardSeq { get; }

        /// <summary>Where the settings are kept: the dashboard's, or the plug-in's when the window stands alone.</summary>
        private ConfigBase AppConfig => DashboardSeq.GetAppConfig?.Invoke() ?? DashboardSeq.Config;

        public bool Initialized { get; private set; }

        /// <summary>Raised before the states are read again (the window builds its rows).</summary>
        public event EventHandler Refreshing;

        /// <summary>The machines that can be chosen.</summary>
        public List<MachineInfo> Mcs { get; private set; } = new List<MachineInfo>();

        public List<MachineInfo> SelectedMcs => Mcs.Where(x => Config.McIds.Contains(x.McId)).ToList();

        /// <summary>The forecast states, the machine whose operator work comes first at the top.</summary>
        public List<McState> McStateList { get; private set; } = new List<McState>();

        /// <summary>The forecast schedule of each machine.</summary>
        internal Dictionary<McIdInfo, List<ScheduleInfo>> Schedules { get; private set; } = new Dictionary<McIdInfo, List<ScheduleInfo>>();

        public DateTime CalcDateMin { get; private set; } = DateTime.Now;

        public DateTime CalcDateMax { get; private set; } = DateTime.Now;

        public void Init()
        {
            Mcs = Program.Viewer.GetMachineInfos(false).Where(x => x.MajorType.IsMcGroup()).ToList();
            Initialized = true;
        }

        public void Term()
        {
            _timer.Stop();
            AppConfig?.CopyFrom(Config);
        }

        /// <summary>Lets the user choose the machines (false: cancelled).</summary>
        public bool SelectMcs()
        {
            using (var form = new KmListSelectForm<MachineInfo>() { Text = ResStr(1), Message = ResStr(1), MultiSelect = true, Values = Mcs, ValueNameSelector = x => x.Name })
            {
                form.SetSelectedValues(SelectedMcs);
                if (form.ShowDialog(_form) != DialogResult.OK) return false;
                Config.McIds = form.GetSelectedValues().Select(x => x.McId).ToList();
                return true;
            }
        }

        /// <summary>Takes the machines another app of the dashboard chose (those that can be chosen here).</summary>
        public void SelectMcs(IEnumerable<string> mcIds)
            => Config.McIds = mcIds.Where(x => Mcs.Any(mc => mc.McId == x)).ToList();

        /// <summary>While the window is shown the forecast follows the machines every minute.</summary>
        public void OnFormVisibleChanged(bool visible) => _timer.Enabled = visible && Initialized;

        /// <summary>Reads the machines' states, their processes' models and manuals, and forecasts.</summary>
        public void Refresh()
        {
            Refreshing?.Invoke(this, EventArgs.Empty);
            try
            {
                var now = DateTime.Now;
                CalcDateMin = now.AddHours(-Config.ChartTimeMin);
                CalcDateMax = now.AddHours(Config.ChartTimeMax);
                var mcs = SelectedMcs;
                var mcIds = mcs.Select(x => x.McId).ToList();
                var states = mcIds.Any() ? Program.Viewer.Service.GetMcStateDetailList(mcIds) : new List<GalleVio.Mobile.McStateDetail>();
                var manuals = mcIds.Any() ? Program.Viewer.Service.GetOperationManualInfosByMcId(mcIds) : new List<OperationManualInfo>();
                McStateList = mcs.Select(mc =>
                {
                    var state = states.FirstOrDefault(x => x.McId == mc.McId);
                    var model = state == null ? null : GetModel(state);
                    var ret = McState.Forecast(mc, state, model, now);
                    ret.McImage = Properties.Resources.Mc;
                    ret.ManualInfo = manuals.FirstOrDefault(x => model != null && model.EqualsProcessInfo(x)) ?? new OperationManualInfo();
                    return ret;
                })
                .OrderBy(x => x.IsRunning && x.HasModel ? 0 : 1)
                .ThenBy(x => x.TimeToNextStop)
                .ToList();
                Schedules = McStateList.Where(x => x.IsRunning && x.HasModel)
                    .ToDictionary(x => new McIdInfo() { McId = x.MachineInfo.McId, SystemNo = 0, Name = x.MachineInfo.Name }, CalcSchedule);
            }
            catch (Exception x)
            {
                Program.ShowErrMsgBox(x);
            }
            _form?.Draw();
        }

        /// <summary>The model of the running process: the edited one, else the logger's.</summary>
        private static McProcessModel GetModel(GalleVio.Mobile.McStateDetail state)
        {
            var args = new SearchMcProcessModelInfoArgs() { McIds = new List<string>() { state.McId }, PartsNum = state.PartsNum, ProcessName = state.ProcessName, MainPrgNo = state.MainProgramNo };
            var (original, edited) = new McProcessModelCollection(ServiceFunc.GetMcProcessModelInfos(args))
                .GetModel(state.McId, state.PartsNum, state.ProcessName, state.MainProgramNo);
            return edited ?? original;
        }

        /// <summary>
        /// The machine's model repeated from its running process's start: its processing (Cut) and its stops
        /// (HoldOperation, with their work); the last part of each repetition ends the process. Only what overlaps
        /// the chart's ends is kept.
        /// </summary>
        internal List<ScheduleInfo> CalcSchedule(McState state)
        {
            var ret = new List<ScheduleInfo>();
            var steps = state.Model.Items;
            if (state.Model.Duration <= 0) return ret;
            var start = state.StartDate;
            // At most 1000 repetitions, so that a model of a few seconds cannot fill a long range with parts.
            for (var cycle = 0; start < CalcDateMax && cycle < 1000; cycle++)
            {
                var parts = new List<ScheduleInfo>();
                foreach (var step in steps)
                {
                    var end = start.AddSeconds(step.Duration);
                    var operation = step.IsPauseData ? OperationType.HoldOperation : OperationType.Cut;
                    var last = parts.LastOrDefault();
                    if (last != null && last.ScheduleOperation == OperationType.Cut && operation == OperationType.Cut)
                    {
                        last.ProcessEnd = end;
                    }
                    else
                    {
                        parts.Add(new ScheduleInfo()
                        {
                            ProcessStart = start,
                            ProcessEnd = end,
                            ScheduleOperation = operation,
                            PartsNo = state.Model.PartsNum,
                            ProcessName = state.Model.ProcessName,
                            PauseComment = step.IsPauseData ? PauseFactorForOpeForecast.GetStr(step.PauseFactor) : "",
                        });
                    }
                    start = end;
                }
                parts.Last().IsProcessEnd = true;
                ret.AddRange(parts.Where(x => x.ProcessEnd >= CalcDateMin && x.ProcessStart <= CalcDateMax));
            }
            return ret;
        }

        /// <summary>Downloads the manual and opens it with the program the system gives its kind of file.</summary>
        public void OpenManualAsync(OperationManualInfo info)
        {
            if (info == null || info.Id.IsNullOrEmpty()) return;
            Task.Run(() =>
            {
                try
                {
                    var dir = Program.Viewer.DocPath.ToDir().GetDirectory("OperationManuals");
                    dir.Create();
                    var file = dir.GetFile(info.FileName).ToUniqueName();
                    file.WriteAllBytes(Program.Viewer.Service.GetOperationManual(info.Id).Bytes);
                    Process.Start(file.FullName);
                }
                catch (Exception x)
                {
                    Program.ShowErrMsgBoxAsync(x.Message);
                }
            });
        }

        private static string ResStr(int no) => ViewerPlugin.ResStr.Get(nameof(OperationForecastSeq), no);
    }
}
