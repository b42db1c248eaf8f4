// Stand-in KMS server (see KmsServer.cs): the operations of the viewer's history search, machine information, bottleneck
// search and operating status monitor beyond KmsServer.cs, answered from what this server holds: the machines, the process
// ends the loggers sent (KmsServer.Plugins.cs), the operations in FileRoot ({mcId}\Operation\{yyyyMMdd}.csv, see
// GetLoadViewData) and the runs in FileRoot ({mcId}\CutResult\{yyyyMMddHHmmss}\alarm.csv, where the loggers put a run's alarms).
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
using Ralvero.VALVARIO.KMLib;

namespace KmsServer
{
    public partial interface IKmsMainService
    {
        [OperationContract] GetProcessEndCountResult GetProcessEndCount(string loginKey, GetProcessEndCountArgs args);
        [OperationContract] RemoteState GetRemoteState(string loginKey, string remoteMcId);
        [OperationContract] List<PartsNums> GetPartsNumList2(string loginKey, DateTime beginDate);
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
                var to = PeriodEnd(condition);
                var alarms = McIds(condition)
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
                return Page(alarms, condition, nameof(Alarm.AlarmStartDate), limit, offset);
            });

        /// <summary>The rows in the condition's order (its sort column, else defaultColumn), the page from offset (limit 0: all).</summary>
        static SearchResult<T> Page<T>(IEnumerable<T> rows, HistorySearchConditionBase condition, string defaultColumn, int limit, int offset)
        {
            var prop = typeof(T).GetProperty(condition.SortColumn ?? "") ?? typeof(T).GetProperty(defaultColumn);
            var sorted = (condition.Acending ? rows.OrderBy(x => prop.GetValue(x)) : rows.OrderByDescending(x => prop.GetValue(x))).ToList();
            return new SearchResult<T>() { ResultList = sorted.Skip(Math.Max(offset, 0)).Take(limit <= 0 ? int.MaxValue : limit).ToList(), Count = sorted.Count };
        }

        /// <summary>The end of the condition's period (a date without a time takes its whole day).</summary>
        static DateTime PeriodEnd(HistorySearchConditionBase condition)
            => condition.ToDate.TimeOfDay == TimeSpan.Zero ? condition.ToDate.AddDays(1) : condition.ToDate;

        /// <summary>The machines of the condition (all that this server holds when it names none).</summary>
        List<string> McIds(HistorySearchConditionBase condition)
            => condition.McIdFilterEnabled ? condition.SelectedMcIdList.Distinct().ToList() : _machines.Select(x => x.McId).ToList();

        /// <summary>
        /// The daily operation rate of the machines: the share of each day of the period (ToDate included) in which
        /// the machine ran its programs, from its operations (the operation-rate graph of the viewer's load results
        /// computes the same).
        /// </summary>
        public SearchResult<AggDailyOperationRate> GetAggregatedDailyOperationRate(string loginKey, AggregateSearchCondition condition)
            => Locked(loginKey, () =>
            {
                var days = Enumerable.Range(0, Math.Max(0, (int)(PeriodEnd(condition).Date - condition.FromDate.Date).TotalDays)).Select(i => condition.FromDate.Date.AddDays(i)).ToList();
                return Result(McIds(condition).SelectMany(mcId =>
                {
                    var runs = Operations(mcId, condition.FromDate.Date, PeriodEnd(condition)).Where(x => x.Type.IsPrgExec(true)).ToList();
                    return days.Select(day => new AggDailyOperationRate()
                    {
                        McId = mcId,
                        Date = day,
                        OperationRate = Math.Round(runs.Sum(x => Math.Max(0, ((x.EndDate < day.AddDays(1) ? x.EndDate : day.AddDays(1)) - (x.BeginDate > day ? x.BeginDate : day)).TotalSeconds)) / 864, 1),
                    });
                }));
            });

        /// <summary>The stops of the machines that began in the period: from the end of one process end to the start of the next.</summary>
        public SearchResult<ProcessStop> SearchDwhProcessStop(string loginKey, ProcessStopSearchCondition condition, int limit, int offset)
            => Locked(loginKey, () => Page(McIds(condition).SelectMany(mcId =>
                {
                    var runs = _processEnds.Where(x => x.McId == mcId).OrderBy(x => x.StartDate).ToList();
                    return runs.Skip(1).Select((next, i) => new ProcessStop() { McId = mcId, StartDate = runs[i].EndDate, EndDate = next.StartDate });
                })
                .Where(x => x.EndDate > x.StartDate && x.StartDate >= condition.FromDate && x.StartDate < PeriodEnd(condition)),
                condition, nameof(ProcessStop.StartDate), limit, offset));

        /// <summary>The pieces the machines finished in the period: each operation that counted pieces, at its end.</summary>
        public SearchResult<ProductionVolume> SearchDwhProductionVolume(string loginKey, ProductionVolumeSearchCondition condition, int limit, int offset)
            => Locked(loginKey, () => Page(McIds(condition).SelectMany(mcId => Operations(mcId, condition.FromDate, PeriodEnd(condition)))
                .Where(x => x.VolumeCount > 0 && x.EndDate >= condition.FromDate && x.EndDate < PeriodEnd(condition))
                .Select(x => new ProductionVolume() { McId = x.McId, Date = x.EndDate, Volume = x.VolumeCount }),
                condition, nameof(ProductionVolume.Date), limit, offset));

        /// <summary>The part numbers (with a name they were sent with) of the process ends that started since the date.</summary>
        public List<PartsNums> GetPartsNumList2(string loginKey, DateTime beginDate)
            => Locked(loginKey, () => _processEnds.Where(x => x.StartDate >= beginDate && string.IsNullOrEmpty(x.WorkPartsNo) == false)
                .GroupBy(x => x.WorkPartsNo)
                .Select(x => new PartsNums() { PartsNum = x.Key, PartsName = x.Select(y => y.WorkPartsName).FirstOrDefault(y => string.IsNullOrEmpty(y) == false) ?? "" })
                .OrderBy(x => x.PartsNum).ToList());

        /// <summary>A process end with the machine's name and place as this server holds the machine (where the logger sent none).</summary>
        ProcessEnd WithMachine(ProcessEnd end)
        {
            var mc = _machines.FirstOrDefault(x => x.McId == end.McId);
            if (mc == null) return end;
            end.EquipmentName = string.IsNullOrEmpty(end.EquipmentName) ? mc.Name : end.EquipmentName;
            end.Company = string.IsNullOrEmpty(end.Company) ? mc.Company : end.Company;
            end.Country = string.IsNullOrEmpty(end.Country) ? mc.Country : end.Country;
            end.Factory = string.IsNullOrEmpty(end.Factory) ? mc.Factory : end.Factory;
            end.Building = string.IsNullOrEmpty(end.Building) ? mc.Building : end.Building;
            end.LineName = string.IsNullOrEmpty(end.LineName) ? mc.LineName : end.LineName;
            return end;
        }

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
