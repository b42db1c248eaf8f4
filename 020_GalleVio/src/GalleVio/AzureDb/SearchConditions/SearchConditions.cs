/*
 * Stores the search conditions of the machine history screens and reads or writes them through an
 * IniBase. Each class builds an IniFlow in its constructor: the base's flow goes in first, then
 * its own properties, each with a default. ReadInner and WriteInner hand the work to that one
 * flow, so the order of the Add calls is the order in which values are read and written.
 * HistorySearchConditionBase holds the period, the machine filter and the sort.
 * ProcessFilterSearchConditionBase adds five process filters, and each leaf class sets the default
 * sort column and may add its own filters.
 */
using System;
using System.Collections.Generic;
using Ralvero.Common.Data;

namespace GalleVio.AzureDb.SearchConditions
{
    /// <summary>
    /// The conditions every machine history search shares: the period, the machines and the sort
    /// column. Derived conditions add their own steps after BaseFlow.
    /// </summary>
    public abstract class HistorySearchConditionBase : ConfigBase, IMcIdSelectableCondition, IDateRangeCondition, ISortableCondition
    {
        /// <summary>
        /// Both ends start at today's date with a time of 00:00, which is the same default that
        /// BaseFlow registers for them.
        /// </summary>
        public DateTime FromDate { get; set; } = DateTime.Today;
        public DateTime ToDate { get; set; } = DateTime.Today;
        /// <summary>
        /// The flag and SelectedMcIdList are registered separately, so a saved machine selection is
        /// still stored while the filter is switched off.
        /// </summary>
        public bool McIdFilterEnabled { get; set; }
        public List<string> SelectedMcIdList { get; set; } = new List<string>();
        public string SortColumn { get; set; }
        /// <summary>
        /// True means ascending. Only AggregateSearchCondition passes true; every other condition
        /// here starts with false.
        /// </summary>
        public bool Acending { get; set; }

        /// <summary>
        /// The base constructor builds this before any derived constructor body runs, so derived
        /// flows can safely begin with AddFlow(BaseFlow).
        /// </summary>
        protected IniFlow<HistorySearchConditionBase> BaseFlow { get; }

        /// <summary>For the service's serializer (a condition travels to the server as its public values).</summary>
        protected HistorySearchConditionBase() : this("")
        {
        }

        /// <summary>
        /// The sort pair is assigned first, and then the six base values are registered. The
        /// defaults passed to Add repeat the property initializers, except the sort pair, whose
        /// defaults are the arguments. For example, "AlarmStartDate" with false makes both the
        /// property and its flow default "AlarmStartDate" and false.
        /// </summary>
        protected HistorySearchConditionBase(string sortColumn, bool acending = false)
        {
            SortColumn = sortColumn;
            Acending = acending;
            BaseFlow = new IniFlow<HistorySearchConditionBase>(this);
            BaseFlow.Add(x => x.FromDate, DateTime.Today);
            BaseFlow.Add(x => x.ToDate, DateTime.Today);
            BaseFlow.Add(x => x.McIdFilterEnabled, false);
            BaseFlow.Add(x => x.SelectedMcIdList, new List<string>());
            BaseFlow.Add(x => x.SortColumn, sortColumn);
            BaseFlow.Add(x => x.Acending, acending);
        }

        /// <summary>
        /// A class with its own flow overrides this again. ProcessStopSearchCondition does not, so
        /// only the six base values are stored for it.
        /// </summary>
        protected override bool ReadInner(IniBase ini) => BaseFlow.Read(ini);

        protected override bool WriteInner(IniBase ini, bool all) => BaseFlow.Write(ini, all);

        /// <summary>期間が正しいか</summary>
        public bool Valid => FromDate <= ToDate;
    }

    /// <summary>加工(ワークID・品番・品名・工程名・メインプログラム)で絞り込める検索条件の基底</summary>
    public abstract class ProcessFilterSearchConditionBase : HistorySearchConditionBase, IProcessFilterCondition
    {
        /// <summary>
        /// Each of the five filters is a pair, an enable flag plus the selected values, shaped like
        /// the machine filter.
        /// </summary>
        public bool WorkIdFilterEnabled { get; set; }
        public List<string> SelectedWorkIdList { get; set; } = new List<string>();
        public bool WorkPartsNoFilterEnabled { get; set; }
        public List<string> SelectedWorkPartsNoList { get; set; } = new List<string>();
        public bool WorkPartsNameFilterEnabled { get; set; }
        public List<string> SelectedWorkPartsNameList { get; set; } = new List<string>();
        public bool ProcessNameFilterEnabled { get; set; }
        public List<string> SelectedProcessNameList { get; set; } = new List<string>();
        public bool MainProgramFilterEnabled { get; set; }
        public List<string> SelectedMainProgramList { get; set; } = new List<string>();

        /// <summary>The base's values, then the filters.</summary>
        protected IniFlow<ProcessFilterSearchConditionBase> ProcessFlow { get; }

        /// <summary>For the service's serializer (as the base's).</summary>
        protected ProcessFilterSearchConditionBase() : this("")
        {
        }

        /// <summary>
        /// Only the sort column is passed on, so every condition built on this base starts with
        /// Acending false. AddFlow(BaseFlow) comes first, so the six base values come before the
        /// ten filter values.
        /// </summary>
        protected ProcessFilterSearchConditionBase(string sortColumn)
            : base(sortColumn)
        {
            ProcessFlow = new IniFlow<ProcessFilterSearchConditionBase>(this);
            ProcessFlow.AddFlow(BaseFlow);
            ProcessFlow.Add(x => x.WorkIdFilterEnabled, false);
            ProcessFlow.Add(x => x.SelectedWorkIdList, new List<string>());
            ProcessFlow.Add(x => x.WorkPartsNoFilterEnabled, false);
            ProcessFlow.Add(x => x.SelectedWorkPartsNoList, new List<string>());
            ProcessFlow.Add(x => x.WorkPartsNameFilterEnabled, false);
            ProcessFlow.Add(x => x.SelectedWorkPartsNameList, new List<string>());
            ProcessFlow.Add(x => x.ProcessNameFilterEnabled, false);
            ProcessFlow.Add(x => x.SelectedProcessNameList, new List<string>());
            ProcessFlow.Add(x => x.MainProgramFilterEnabled, false);
            ProcessFlow.Add(x => x.SelectedMainProgramList, new List<string>());
        }

        /// <summary>
        /// This replaces the base override, so BaseFlow never runs on its own here; the base values
        /// are reached only through ProcessFlow.
        /// </summary>
        protected override bool ReadInner(IniBase ini) => ProcessFlow.Read(ini);

        protected override bool WriteInner(IniBase ini, bool all) => ProcessFlow.Write(ini, all);
    }

    /// <summary>加工終了の検索条件</summary>
    public class ProcessEndSearchCondition : ProcessFilterSearchConditionBase, IWorkPartsNoCondition, IProcessNameCondition, Plugin.IProcessEndSearchCondition
    {
        /// <summary>
        /// No values of its own are added; this only sets the default sort to "StartDate", and
        /// ProcessFlow does the reading and writing.
        /// </summary>
        public ProcessEndSearchCondition()
            : base("StartDate")
        {
        }
    }

    /// <summary>加工開始の検索条件</summary>
    public class ProcessStartSearchCondition : HistorySearchConditionBase
    {
        /// <summary>加工で絞り込むか</summary>
        public bool ProcessInfoEnabled { get; set; }
        /// <summary>
        /// The read step below assigns a new object, so a reference taken before a read keeps the
        /// old values.
        /// </summary>
        public PipeProcessInfo ProcessInfo { get; set; } = new PipeProcessInfo();

        private IniFlow<ProcessStartSearchCondition> Flow { get; }

        public ProcessStartSearchCondition()
            : base("StartDate")
        {
            Flow = new IniFlow<ProcessStartSearchCondition>(this);
            Flow.AddFlow(BaseFlow);
            // ProcessInfoEnabled is stored as a flag, while ProcessInfo is stored through the
            // custom read and write steps below rather than by Add.
            Flow.Add(x => x.ProcessInfoEnabled, false);
            // The process is kept as its four texts.
            Flow.AddRead(() => ProcessInfo = new PipeProcessInfo
            {
                ProcessKey = Flow.Ini.GetValue("ProcessKey", ""),
                PartsNum = Flow.Ini.GetValue("PartsNum", ""),
                ProcessName = Flow.Ini.GetValue("ProcessName", ""),
                PrgName = Flow.Ini.GetValue("PrgName", ""),
            });
            // The lambdas read Flow.Ini when they run, not when they are registered. A null
            // ProcessInfo is written as four empty strings and reads back as a new, IsDefault
            // process, not as null.
            Flow.AddWrite(() =>
            {
                Flow.Ini.SetValue("ProcessKey", ProcessInfo?.ProcessKey ?? "");
                Flow.Ini.SetValue("PartsNum", ProcessInfo?.PartsNum ?? "");
                Flow.Ini.SetValue("ProcessName", ProcessInfo?.ProcessName ?? "");
                Flow.Ini.SetValue("PrgName", ProcessInfo?.PrgName ?? "");
            });
        }

        protected override bool ReadInner(IniBase ini) => Flow.Read(ini);

        protected override bool WriteInner(IniBase ini, bool all) => Flow.Write(ini, all);
    }

    /// <summary>加工中断の検索条件</summary>
    public class ProcessPauseSearchCondition : HistorySearchConditionBase
    {
        /// <summary>停止要因で絞り込むか</summary>
        public bool PauseFactorFilterEnabled { get; set; }
        /// <summary>
        /// This list is stored right after PauseFactorFilterEnabled, following the six base values.
        /// </summary>
        public List<string> SelectedPauseFactorList { get; set; } = new List<string>();

        private IniFlow<ProcessPauseSearchCondition> Flow { get; }

        public ProcessPauseSearchCondition()
            : base("StartDate")
        {
            Flow = new IniFlow<ProcessPauseSearchCondition>(this);
            Flow.AddFlow(BaseFlow);
            Flow.Add(x => x.PauseFactorFilterEnabled, false);
            Flow.Add(x => x.SelectedPauseFactorList, new List<string>());
        }

        protected override bool ReadInner(IniBase ini) => Flow.Read(ini);

        protected override bool WriteInner(IniBase ini, bool all) => Flow.Write(ini, all);
    }

    /// <summary>アラームの検索条件</summary>
    public class AlarmSearchCondition : HistorySearchConditionBase
    {
        /// <summary>アラーム番号で絞り込むか</summary>
        public bool AlarmNoFilterEnabled { get; set; }
        public List<string> SelectedAlarmNoList { get; set; } = new List<string>();
        /// <summary>アラーム内容で絞り込むか</summary>
        public bool AlarmContentFilterEnabled { get; set; }
        public List<string> SelectedAlarmContentList { get; set; } = new List<string>();

        private IniFlow<AlarmSearchCondition> Flow { get; }

        public AlarmSearchCondition()
            : base("AlarmStartDate")
        {
            // Same pattern as the other leaves: the base values first, then the alarm number pair,
            // then the alarm content pair.
            Flow = new IniFlow<AlarmSearchCondition>(this);
            Flow.AddFlow(BaseFlow);
            Flow.Add(x => x.AlarmNoFilterEnabled, false);
            Flow.Add(x => x.SelectedAlarmNoList, new List<string>());
            Flow.Add(x => x.AlarmContentFilterEnabled, false);
            Flow.Add(x => x.SelectedAlarmContentList, new List<string>());
        }

        protected override bool ReadInner(IniBase ini) => Flow.Read(ini);

        protected override bool WriteInner(IniBase ini, bool all) => Flow.Write(ini, all);
    }

    /// <summary>加工停止の検索条件</summary>
    public class ProcessStopSearchCondition : HistorySearchConditionBase
    {
        /// <summary>
        /// Nothing is registered and ReadInner and WriteInner are not overridden, so only
        /// BaseFlow's values are stored, with "StartDate" as the default sort.
        /// </summary>
        public ProcessStopSearchCondition()
            : base("StartDate")
        {
        }
    }

    /// <summary>集計の検索条件</summary>
    public class AggregateSearchCondition : HistorySearchConditionBase
    {
        /// <summary>集計の単位</summary>
        public AggregateType SelectedAggregateType { get; set; } = AggregateType.Daily;

        private IniFlow<AggregateSearchCondition> Flow { get; }

        /// <summary>
        /// This is the only condition built with ascending true, so aggregates start sorted
        /// ascending by "AggregateFrom".
        /// </summary>
        public AggregateSearchCondition()
            : base("AggregateFrom", true)
        {
            Flow = new IniFlow<AggregateSearchCondition>(this);
            Flow.AddFlow(BaseFlow);
            // The default Daily matches the property initializer.
            Flow.Add(x => x.SelectedAggregateType, AggregateType.Daily);
        }

        protected override bool ReadInner(IniBase ini) => Flow.Read(ini);

        protected override bool WriteInner(IniBase ini, bool all) => Flow.Write(ini, all);
    }
}
