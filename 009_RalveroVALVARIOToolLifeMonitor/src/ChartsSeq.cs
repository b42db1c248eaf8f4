using System;
using System.Collections.Generic;
using System.Linq;
using GalleVio.ServiceArgses;
using GalleVio.SqlServerModel;
using Ralvero.Common.Data;
using Ralvero.VALVARIO.ToolLifeMonitor.LifeCharts;
using Ralvero.VALVARIO.ViewerPluginBase;

namespace Ralvero.VALVARIO.ToolLifeMonitor
{
    /// <summary>
    /// 加工予定チャート: the machines' registered schedules in the chart's range, and for a machine without one the
    /// runs forecast from its past (ScheduleDbData).
    /// </summary>
    internal class ChartsSeq
    {
        private readonly ToolMonitorSeq _seq;
        private readonly SearchConfig _config;

        public ChartsSeq(ToolMonitorSeq seq, SearchConfig config)
        {
            _seq = seq;
            _config = config;
        }

        /// <summary>Machine id → its registered schedules.</summary>
        public Dictionary<string, List<MachinerySchedule>> Schedules { get; private set; } = new Dictionary<string, List<MachinerySchedule>>();

        public DateTime ChartFrom => DateTime.Now.AddHours(-_config.ChartConfig.ChartMinHour);

        public DateTime ChartTo => DateTime.Now.AddHours(_config.ChartConfig.ChartMaxHour);

        /// <summary>Reads the registered schedules and, at most once an hour unless forced, the data of the forecast.</summary>
        public void Refresh(bool doForceUpdate)
        {
            var mcIds = _seq.SelectedMcInfos.Select(x => x.McId).ToList();
            Schedules = Program.Viewer.Service.SearchMachinerySchedule(new SearchMachineryScheduleArgs() { McIds = mcIds, FromDate = ChartFrom, ToDate = ChartTo })
                .GroupBy(x => x.McId).ToDictionary(x => x.Key, x => x.OrderBy(y => y.StartDate).ToList());
            _seq.RefreshScheduleProcessData(doForceUpdate);
        }

        /// <summary>The bars of a machine: its registered schedules, or the forecast when it has none.</summary>
        public List<ScheduleInfo> GetScheduleBars(string mcId)
        {
            var schedules = Schedules.ValueOrDefault(mcId) ?? new List<MachinerySchedule>();
            if (schedules.Any().Not())
            {
                return _seq.ScheduleDbData.CalcSchedule(mcId);
            }
            return schedules.Select(x => new ScheduleInfo() { ProcessStart = x.StartDate, ProcessEnd = x.EndDate, ProcessName = x.ProcessName, PartsNo = x.PartsNo }).ToList();
        }
    }
}
