// Stand-in KMS server (see KmsServer.cs): the operations of the viewer's history search and machine information beyond
// KmsServer.cs, answered from what this server holds: the process ends the loggers sent (KmsServer.Plugins.cs) and the
// runs in its file folder FileRoot ({mcId}\CutResult\{yyyyMMddHHmmss}\alarm.csv, where the loggers put a run's alarms).
using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Linq;
using System.ServiceModel;
using GalleVio;
using GalleVio.AzureDb;
using GalleVio.AzureDb.SearchConditions;
using GalleVio.ServiceArgses;
using GalleVio.SqlServerModel;

namespace KmsServer
{
    public partial interface IKmsMainService
    {
        [OperationContract] GetProcessEndCountResult GetProcessEndCount(string loginKey, GetProcessEndCountArgs args);
        [OperationContract] RemoteState GetRemoteState(string loginKey, string remoteMcId);
    }

    public partial class KmsService
    {
        /// <summary>
        /// The alarms that began in the period (a date without a time takes its whole day) on the machines, by the condition's
        /// alarm numbers and texts: each run's alarm.csv (a header, then "Begin,End,No,Message" a line).
        /// </summary>
        public SearchResult<Alarm> SearchDwhAlarm2(string loginKey, AlarmSearchCondition condition, int limit, int offset)
            => Locked(loginKey, () =>
            {
                var to = condition.ToDate.TimeOfDay == TimeSpan.Zero ? condition.ToDate.AddDays(1) : condition.ToDate;
                var mcIds = condition.McIdFilterEnabled ? condition.SelectedMcIdList : _machines.Select(x => x.McId).ToList();
                var alarms = mcIds.Distinct()
                    .SelectMany(mcId => RunDirs(mcId, DateTime.MinValue, to)
                        .Select(run => new FileInfo(Path.Combine(run.Dir.FullName, "alarm.csv")))
                        .Where(file => file.Exists)
                        .SelectMany(file => File.ReadAllLines(file.FullName).Skip(1).Where(x => x.Length > 0))
                        .Select(line => line.Split(new[] { ',' }, 4))
                        .Select(c => new Alarm()
                        {
                            McId = mcId,
                            AlarmStartDate = DateTime.Parse(c[0], CultureInfo.InvariantCulture),
                            AlarmEndDate = DateTime.Parse(c[1], CultureInfo.InvariantCulture),
                            AlarmNo = c[2],
                            AlarmContent = c.Length > 3 ? c[3] : "",
                        }))
                    .Where(x => x.AlarmStartDate >= condition.FromDate && x.AlarmStartDate < to)
                    .Where(x => condition.AlarmNoFilterEnabled == false || condition.SelectedAlarmNoList.Contains(x.AlarmNo))
                    .Where(x => condition.AlarmContentFilterEnabled == false || condition.SelectedAlarmContentList.Contains(x.AlarmContent));
                var prop = typeof(Alarm).GetProperty(condition.SortColumn ?? "") ?? typeof(Alarm).GetProperty(nameof(Alarm.AlarmStartDate));
                var sorted = (condition.Acending ? alarms.OrderBy(x => prop.GetValue(x)) : alarms.OrderByDescending(x => prop.GetValue(x))).ToList();
                return new SearchResult<Alarm>() { ResultList = sorted.Skip(Math.Max(offset, 0)).Take(limit <= 0 ? int.MaxValue : limit).ToList(), Count = sorted.Count };
            });

        /// <summary>How many processes of each machine ended in the period (BeginDate included, EndDate not).</summary>
        public GetProcessEndCountResult GetProcessEndCount(string loginKey, GetProcessEndCountArgs args)
            => Locked(loginKey, () => new GetProcessEndCountResult()
            {
                Items = args.McIds.Distinct().Select(mcId => new GetProcessEndCountResultItem()
                {
                    McId = mcId,
                    Count = _processEnds.Count(x => x.McId == mcId && x.EndDate >= args.BeginDate && x.EndDate < args.EndDate),
                }).ToList(),
            });

        /// <summary>The remote connection of a machine; this stand-in connects to no machine, so the state holds nothing.</summary>
        public RemoteState GetRemoteState(string loginKey, string remoteMcId) => Locked(loginKey, () => new RemoteState());
    }
}
