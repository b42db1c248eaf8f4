// Stand-in KMS server (see KmsServer.cs): the operations of the viewer's plug-ins (transfer-robot links, spare parts,
// tool life, machine process models), on stores of their own in memory: what is added is what later searches return.
using System;
using System.Collections.Generic;
using System.Linq;
using System.ServiceModel;
using GalleVio;
using GalleVio.AzureDb;
using GalleVio.AzureDb.SearchConditions;
using GalleVio.Mobile;
using GalleVio.ServiceArgses;
using GalleVio.SqlServerModel;

namespace KmsServer
{
    public partial interface IKmsMainService
    {
        [OperationContract] List<TransferLinkInfo> SearchTransferLinkInfo(string loginKey, SearchTransferLinkInfoArgs args);
        [OperationContract] void UpdateTransferLinkInfo(string loginKey, UpdateTransferLinkInfoArgs args);
        [OperationContract] void DeleteTransferLinkInfo(string loginKey, DeleteTransferLinkInfoArgs args);
        [OperationContract] void UpdateTransferState(string loginKey, UpdateTransferStateArgs args);
        [OperationContract] List<TransferRobotArmStateInfo> SearchTransferState(string loginKey, SearchTransferStateArgs args);

        [OperationContract] void UpdateDwhProcessEnds(string loginKey, List<ProcessEnd> processEnds);
        [OperationContract] SearchResult<ProcessEnd> SearchDwhProcessEnd2(string loginKey, ProcessEndSearchCondition condition, int limit, int offset);
        [OperationContract] List<AggregateProcessStop> SearchAggregateProcessStop(string loginKey, SearchAggProcessStopArgs args);
        [OperationContract] void SetMcStateDetails(string loginKey, McStateDetail det);
        [OperationContract] List<McStateDetail> GetMcStateDetailList(string loginKey, List<string> mcIdList);
        [OperationContract] void ToolLifeUpdate(string loginKey, string mcId, List<ToolLife> lifeList);
        [OperationContract] List<ToolLife> GetToolLifeList(string loginKey, List<string> mcIds);
        [OperationContract] void ToolLifeResetRequest(string loginKey, List<ToolLifeResetInfo> infos);
        [OperationContract] void ToolLifeResetComplete(string loginKey, List<ToolLifeResetInfo> infos);
        [OperationContract] List<ToolLifeResetInfo> GetToolLifeResetList(string loginKey, List<string> mcIds);
        [OperationContract] void UpdateMachinerySchedule(string loginKey, UpdateMachineryScheduleArgs args);
        [OperationContract] List<MachinerySchedule> SearchMachinerySchedule(string loginKey, SearchMachineryScheduleArgs args);

        [OperationContract] void UpdateDwhProcessPauses(string loginKey, List<ProcessPause> processPauses);
        [OperationContract] SearchResult<ProcessPause> SearchDwhProcessPause2(string loginKey, ProcessPauseSearchCondition condition, int limit, int offset);
        [OperationContract] void AddMcProcessModelForLogger(string loginKey, List<McProcessModelInfo> list);
        [OperationContract] List<McProcessModelInfo> GetMcProcessModelInfos(string loginKey, SearchMcProcessModelInfoArgs args);
        [OperationContract] void UpdateMcProcessModel(string loginKey, List<McProcessModelInfo> newItems);

        [OperationContract] List<ExpendablePartsInfo> SearchDwhExpendablePartsInfos(string loginKey, ExpendablePartsInfoSearchCondition condition);
        [OperationContract] UpdateExpendablePartsInfoResult UpdateExpendablePartsInfo(string loginKey, UpdateExpendablePartsInfoArgs args);
        [OperationContract] CheckExpendablePartsInfoEditedDateResult CheckExpendablePartsInfoEditedDate(string loginKey, CheckExpendablePartsInfoEditedDateArgs args);
        [OperationContract] StoreOrRetrieveExpendablePartsResult StoreOrRetrieveExpendableParts(string loginKey, StoreOrRetrieveExpendablePartsArgs args);
        [OperationContract] DeleteExpendablePartsInfoResult DeleteExpendablePartsInfo(string loginKey, DeleteExpendablePartsInfoArgs args);
    }

    public partial class KmsService
    {
        readonly List<TransferLinkInfo> _transferLinks = new List<TransferLinkInfo>();
        /// <summary>Transfer robot id → its last state.</summary>
        readonly Dictionary<string, TransferRobotArmStateInfo> _transferStates = new Dictionary<string, TransferRobotArmStateInfo>();
        readonly List<ProcessEnd> _processEnds = new List<ProcessEnd>();
        /// <summary>Machine id → its last state.</summary>
        readonly Dictionary<string, McStateDetail> _mcStates = new Dictionary<string, McStateDetail>();
        /// <summary>Machine id → its tool lives as its logger last sent them.</summary>
        readonly Dictionary<string, List<ToolLife>> _toolLives = new Dictionary<string, List<ToolLife>>();
        readonly List<ToolLifeResetInfo> _toolLifeResets = new List<ToolLifeResetInfo>();
        readonly List<MachinerySchedule> _schedules = new List<MachinerySchedule>();
        readonly List<ProcessPause> _processPauses = new List<ProcessPause>();
        readonly List<McProcessModelInfo> _processModels = new List<McProcessModelInfo>();
        readonly List<ExpendablePartsInfo> _expendableParts = new List<ExpendablePartsInfo>();
        /// <summary>Spec PDF file id → its bytes.</summary>
        readonly Dictionary<string, byte[]> _specPdfFiles = new Dictionary<string, byte[]>();

        #region Transfer-robot links
        /// <summary>The links of the given transfer robots (all links when none is given).</summary>
        public List<TransferLinkInfo> SearchTransferLinkInfo(string loginKey, SearchTransferLinkInfoArgs args)
            => Locked(loginKey, () => _transferLinks
                .Where(x => args.TransferRobotIds.Count == 0 || args.TransferRobotIds.Contains(x.TransferRobotId))
                .Select(Copy).ToList());

        /// <summary>Adds the links that are new and replaces the ones with the same id.</summary>
        public void UpdateTransferLinkInfo(string loginKey, UpdateTransferLinkInfoArgs args)
            => Locked(loginKey, () =>
            {
                foreach (var info in args.Infos)
                {
                    var index = _transferLinks.FindIndex(x => x.Id == info.Id);
                    if (index >= 0) _transferLinks[index] = Copy(info);
                    else _transferLinks.Add(Copy(info));
                }
            });

        public void DeleteTransferLinkInfo(string loginKey, DeleteTransferLinkInfoArgs args)
            => Locked(loginKey, () => _transferLinks.RemoveAll(x => args.InfoIds.Contains(x.Id)));

        /// <summary>Keeps the last state each robot sent.</summary>
        public void UpdateTransferState(string loginKey, UpdateTransferStateArgs args)
            => Locked(loginKey, () =>
            {
                foreach (var state in args.States)
                {
                    _transferStates[state.McId] = Copy(state);
                }
            });

        public List<TransferRobotArmStateInfo> SearchTransferState(string loginKey, SearchTransferStateArgs args)
            => Locked(loginKey, () => args.McIds.Where(_transferStates.ContainsKey).Select(x => Copy(_transferStates[x])).ToList());
        #endregion
    
        #region Process ends, machine states, tool lives and schedules (what the machines' loggers send)
        public void UpdateDwhProcessEnds(string loginKey, List<ProcessEnd> processEnds)
            => Locked(loginKey, () => _processEnds.AddRange(processEnds.Select(Copy)));

        /// <summary>The process ends that started in the period (a date without a time takes its whole day), by the condition's filters and order.</summary>
        public SearchResult<ProcessEnd> SearchDwhProcessEnd2(string loginKey, ProcessEndSearchCondition condition, int limit, int offset)
            => Locked(loginKey, () =>
            {
                var to = condition.ToDate.TimeOfDay == TimeSpan.Zero ? condition.ToDate.AddDays(1) : condition.ToDate;
                var rows = _processEnds.Where(x => x.StartDate >= condition.FromDate && x.StartDate < to)
                    .Where(x => condition.McIdFilterEnabled == false || condition.SelectedMcIdList.Contains(x.McId))
                    .Where(x => condition.WorkPartsNoFilterEnabled == false || condition.SelectedWorkPartsNoList.Contains(x.WorkPartsNo))
                    .Where(x => condition.ProcessNameFilterEnabled == false || condition.SelectedProcessNameList.Contains(x.ProcessName))
                    .Where(x => condition.MainProgramFilterEnabled == false || condition.SelectedMainProgramList.Contains(x.MainPrgNo));
                var prop = typeof(ProcessEnd).GetProperty(string.IsNullOrEmpty(condition.SortColumn) ? nameof(ProcessEnd.StartDate) : condition.SortColumn) ?? typeof(ProcessEnd).GetProperty(nameof(ProcessEnd.StartDate));
                var sorted = (condition.Acending ? rows.OrderBy(x => prop.GetValue(x)) : rows.OrderByDescending(x => prop.GetValue(x))).ToList();
                var page = sorted.Skip(Math.Max(offset, 0)).Take(limit <= 0 ? int.MaxValue : limit).Select(Copy).Select(WithMachine).ToList();
                return new SearchResult<ProcessEnd>() { ResultList = page, Count = sorted.Count };
            });

        /// <summary>The processes (part, process name, main program) of the runs SearchDwhProcessEnd2 finds, each once.</summary>
        public List<PipeProcessInfo> SearchDwhProcessList(string loginKey, ProcessEndSearchCondition condition)
            => SearchDwhProcessEnd2(loginKey, condition, 0, 0).ResultList
                .Select(ToProcessInfo)
                .GroupBy(x => x.ProcessKey)
                .Select(x => x.First())
                .ToList();

        /// <summary>The runs SearchDwhProcessEnd2 finds of one process (a process with nothing set: all of them).</summary>
        public List<ProcessEnd> SearchDwhProcessEndTimes(string loginKey, ProcessEndSearchCondition condition, PipeProcessInfo processInfo)
            => SearchDwhProcessEnd2(loginKey, condition, 0, 0).ResultList
                .Where(x => processInfo == null || processInfo.IsDefault || ToProcessInfo(x).ProcessKey == ToProcessInfo(processInfo).ProcessKey)
                .ToList();

        /// <summary>A run's process, its key "part process program" (PipeProcessInfo.ToStr).</summary>
        static PipeProcessInfo ToProcessInfo(ProcessEnd end)
            => ToProcessInfo(new PipeProcessInfo() { PartsNum = end.WorkPartsNo, ProcessName = end.ProcessName, PrgName = end.MainPrgNo });

        static PipeProcessInfo ToProcessInfo(PipeProcessInfo info)
        {
            var ret = new PipeProcessInfo(info);
            ret.ProcessKey = ret.ToStr();
            return ret;
        }

        /// <summary>
        /// The stops between runs, one a machine and day in the period: the gaps between one run's end and the next run's start,
        /// with their median in minutes.
        /// </summary>
        public List<AggregateProcessStop> SearchAggregateProcessStop(string loginKey, SearchAggProcessStopArgs args)
            => Locked(loginKey, () => _processEnds
                .Where(x => args.McIds.Contains(x.McId) && x.StartDate >= args.SearchStart && x.EndDate <= args.SearchEnd)
                .GroupBy(x => x.McId)
                .SelectMany(mc =>
                {
                    var runs = mc.OrderBy(x => x.StartDate).ToList();
                    return runs.Skip(1).Select((next, i) => (date: next.StartDate.Date, minutes: (next.StartDate - runs[i].EndDate).TotalMinutes))
                        .Where(x => x.minutes >= 0)
                        .GroupBy(x => x.date)
                        .Select(day => new AggregateProcessStop() { McId = mc.Key, AggregateDate = day.Key, PrevIsProcess = true, NextIsProcess = true, StopTimeMedian = Median(day.Select(x => x.minutes).ToList()) });
                })
                .ToList());

        static double Median(List<double> values)
        {
            values.Sort();
            var mid = values.Count / 2;
            return values.Count % 2 == 1 ? values[mid] : (values[mid - 1] + values[mid]) / 2;
        }

        public void SetMcStateDetails(string loginKey, McStateDetail det) => Locked(loginKey, () => _mcStates[det.McId] = Copy(det));

        public List<McStateDetail> GetMcStateDetailList(string loginKey, List<string> mcIdList)
            => Locked(loginKey, () => mcIdList.Where(_mcStates.ContainsKey).Select(x => Copy(_mcStates[x])).ToList());

        public void ToolLifeUpdate(string loginKey, string mcId, List<ToolLife> lifeList)
            => Locked(loginKey, () => _toolLives[mcId] = lifeList.Select(Copy).ToList());

        public List<ToolLife> GetToolLifeList(string loginKey, List<string> mcIds)
            => Locked(loginKey, () => mcIds.Where(_toolLives.ContainsKey).SelectMany(x => _toolLives[x]).Select(Copy).ToList());

        /// <summary>A request waits until the machine's logger completes it (it then resets the tool's life).</summary>
        public void ToolLifeResetRequest(string loginKey, List<ToolLifeResetInfo> infos)
            => Locked(loginKey, () => _toolLifeResets.AddRange(infos.Select(Copy)));

        public void ToolLifeResetComplete(string loginKey, List<ToolLifeResetInfo> infos)
            => Locked(loginKey, () =>
            {
                foreach (var done in infos)
                {
                    _toolLifeResets.Where(x => x.McId == done.McId && x.PathNo == done.PathNo && x.ToolNo == done.ToolNo).ToList().ForEach(x => x.IsCompleted = true);
                }
            });

        public List<ToolLifeResetInfo> GetToolLifeResetList(string loginKey, List<string> mcIds)
            => Locked(loginKey, () => _toolLifeResets.Where(x => mcIds.Contains(x.McId)).Select(Copy).ToList());

        /// <summary>Replaces the schedules of the machines.</summary>
        public void UpdateMachinerySchedule(string loginKey, UpdateMachineryScheduleArgs args)
            => Locked(loginKey, () =>
            {
                _schedules.RemoveAll(x => args.McIds.Contains(x.McId));
                _schedules.AddRange(args.Schedules.Select(Copy));
            });

        public List<MachinerySchedule> SearchMachinerySchedule(string loginKey, SearchMachineryScheduleArgs args)
            => Locked(loginKey, () => _schedules.Where(x => args.McIds.Contains(x.McId) && x.EndDate > args.FromDate && x.StartDate < args.ToDate).Select(Copy).ToList());
        #endregion

        #region Process pauses and process models
        public void UpdateDwhProcessPauses(string loginKey, List<ProcessPause> processPauses)
            => Locked(loginKey, () => _processPauses.AddRange(processPauses.Select(Copy)));

        /// <summary>The pauses that started in the period, of the machines when filtered, in start order.</summary>
        public SearchResult<ProcessPause> SearchDwhProcessPause2(string loginKey, ProcessPauseSearchCondition condition, int limit, int offset)
            => Locked(loginKey, () =>
            {
                var to = condition.ToDate.TimeOfDay == TimeSpan.Zero ? condition.ToDate.AddDays(1) : condition.ToDate;
                var rows = _processPauses.Where(x => x.StartDate >= condition.FromDate && x.StartDate < to)
                    .Where(x => condition.McIdFilterEnabled == false || condition.SelectedMcIdList.Contains(x.McId));
                var sorted = (condition.Acending ? rows.OrderBy(x => x.StartDate) : rows.OrderByDescending(x => x.StartDate)).ToList();
                var page = sorted.Skip(Math.Max(offset, 0)).Take(limit <= 0 ? int.MaxValue : limit).Select(Copy).ToList();
                return new SearchResult<ProcessPause>() { ResultList = page, Count = sorted.Count };
            });

        /// <summary>The logger's model of a process (its original; it replaces the earlier original of the same run).</summary>
        public void AddMcProcessModelForLogger(string loginKey, List<McProcessModelInfo> list)
            => Locked(loginKey, () =>
            {
                var guids = list.Select(x => x.ProcessGuid).ToList();
                _processModels.RemoveAll(x => x.Edited == false && guids.Contains(x.ProcessGuid));
                _processModels.AddRange(list.Select(Copy).Select(x => { x.Edited = false; return x; }));
            });

        /// <summary>The steps of the machines' models (a blank part, process or program matches any; ExecOrder above 0 only that step).</summary>
        public List<McProcessModelInfo> GetMcProcessModelInfos(string loginKey, SearchMcProcessModelInfoArgs args)
            => Locked(loginKey, () => _processModels
                .Where(x => args.McIds.Contains(x.McId))
                .Where(x => string.IsNullOrEmpty(args.PartsNum) || x.PartsNum == args.PartsNum)
                .Where(x => string.IsNullOrEmpty(args.ProcessName) || x.ProcessName == args.ProcessName)
                .Where(x => string.IsNullOrEmpty(args.MainPrgNo) || x.MainPrgNo == args.MainPrgNo)
                .Where(x => args.ExecOrder <= 0 || x.ExecOrder == args.ExecOrder)
                .Select(Copy).ToList());

        /// <summary>An edited model: it replaces the earlier edit of the same process (the original stays).</summary>
        public void UpdateMcProcessModel(string loginKey, List<McProcessModelInfo> newItems)
            => Locked(loginKey, () =>
            {
                foreach (var process in newItems.GroupBy(x => (x.McId, x.PartsNum, x.ProcessName, x.MainPrgNo)))
                {
                    _processModels.RemoveAll(x => x.Edited && (x.McId, x.PartsNum, x.ProcessName, x.MainPrgNo) == process.Key);
                    _processModels.AddRange(process.Select(Copy).Select(x => { x.Edited = true; return x; }));
                }
            });
        #endregion

        #region Spare parts
        /// <summary>The parts of the keys' sites and users.</summary>
        public List<ExpendablePartsInfo> SearchDwhExpendablePartsInfos(string loginKey, ExpendablePartsInfoSearchCondition condition)
            => Locked(loginKey, () => _expendableParts
                .Where(x => condition.Keys.Any(k => k.Country == x.Country && k.Company == x.Company && k.Factory == x.Factory && string.Equals(k.UserId, x.UserId, StringComparison.OrdinalIgnoreCase)))
                .Select(Copy).ToList());

        /// <summary>Adds or replaces a part of the signed-in user (another user's part is refused); a spec PDF sent with it gets a file id.</summary>
        public UpdateExpendablePartsInfoResult UpdateExpendablePartsInfo(string loginKey, UpdateExpendablePartsInfoArgs args)
        {
            var user = User(loginKey);
            lock (_lock)
            {
                var info = Copy(args.Info);
                var old = _expendableParts.FirstOrDefault(x => x.Id == info.Id);
                if (args.IsNewInfo == false && (old == null || old.IsSameUser(user) == false) || info.IsSameUser(user) == false)
                {
                    return new UpdateExpendablePartsInfoResult() { Err = UpdateExpendablePartsInfoErr.AccessingFailed };
                }
                if (string.IsNullOrEmpty(info.Id) || args.IsNewInfo && old != null) info.Id = Guid.NewGuid().ToString();
                if (args.SpecPdfFileBytes != null && args.SpecPdfFileBytes.Length > 0)
                {
                    info.SpecPdfFileId = Guid.NewGuid().ToString();
                    _specPdfFiles[info.SpecPdfFileId] = args.SpecPdfFileBytes;
                }
                info.LastEditedDate = DateTime.Now;
                _expendableParts.RemoveAll(x => x.Id == info.Id);
                _expendableParts.Add(info);
                return new UpdateExpendablePartsInfoResult() { IsOk = true, LatestInfo = Copy(info) };
            }
        }

        /// <summary>Differences when the part was edited since the client read it (the latest part comes back).</summary>
        public CheckExpendablePartsInfoEditedDateResult CheckExpendablePartsInfoEditedDate(string loginKey, CheckExpendablePartsInfoEditedDateArgs args)
            => Locked(loginKey, () =>
            {
                var info = _expendableParts.FirstOrDefault(x => x.Id == args.ExpendableId);
                if (info == null) return new CheckExpendablePartsInfoEditedDateResult() { Err = CheckExpendablePartsInfoEditedDateErr.AccessingFailed };
                var same = info.LastEditedDate == args.CurrentLastEditedDate;
                return new CheckExpendablePartsInfoEditedDateResult() { IsOk = same, Err = same ? CheckExpendablePartsInfoEditedDateErr.None : CheckExpendablePartsInfoEditedDateErr.Differences, LatestInfo = Copy(info) };
            });

        /// <summary>Stores or retrieves; a count that would take the stock below 0 or above its maximum is OutOfRange (the latest part comes back).</summary>
        public StoreOrRetrieveExpendablePartsResult StoreOrRetrieveExpendableParts(string loginKey, StoreOrRetrieveExpendablePartsArgs args)
        {
            var user = User(loginKey);
            lock (_lock)
            {
                var info = _expendableParts.FirstOrDefault(x => x.Id == args.ExpendableId);
                if (info == null || info.IsSameUser(user) == false) return new StoreOrRetrieveExpendablePartsResult() { Err = StoreOrRetrieveExpendablePartsErr.AccessingFailed };
                var stock = info.Stock + (args.IsStoring ? args.Count : -args.Count);
                if (stock < 0 || info.MaxStock > 0 && stock > info.MaxStock)
                {
                    return new StoreOrRetrieveExpendablePartsResult() { Err = StoreOrRetrieveExpendablePartsErr.OutOfRange, LatestInfo = Copy(info) };
                }
                info.Stock = stock;
                info.LastEditedDate = DateTime.Now;
                return new StoreOrRetrieveExpendablePartsResult() { LatestInfo = Copy(info) };
            }
        }

        public DeleteExpendablePartsInfoResult DeleteExpendablePartsInfo(string loginKey, DeleteExpendablePartsInfoArgs args)
        {
            var user = User(loginKey);
            lock (_lock)
            {
                var info = _expendableParts.FirstOrDefault(x => x.Id == args.ExpendableId);
                if (info == null) return new DeleteExpendablePartsInfoResult() { Err = DeleteExpendablePartsInfoErr.PartsNotFound };
                if (info.IsSameUser(user) == false) return new DeleteExpendablePartsInfoResult() { Err = DeleteExpendablePartsInfoErr.AccessingFailed };
                _expendableParts.Remove(info);
                return new DeleteExpendablePartsInfoResult();
            }
        }
        #endregion
    }
}
