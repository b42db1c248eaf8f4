using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace GalleVio.AzureDb.SearchConditions
{
    /// <summary>加工終了の検索条件</summary>
    [DataContract]
    public class ProcessEndSearchCondition : IMcIdSelectableCondition, IDateRangeCondition, ISortableCondition, IWorkPartsNoCondition
    {
        [DataMember] public DateTime FromDate { get; set; } = DateTime.Today;
        [DataMember] public DateTime ToDate { get; set; } = DateTime.Today;
        [DataMember] public bool McIdFilterEnabled { get; set; }
        [DataMember] public List<string> SelectedMcIdList { get; set; } = new List<string>();
        [DataMember] public string SortColumn { get; set; } = "StartDate";
        [DataMember] public bool Acending { get; set; }
        [DataMember] public bool WorkPartsNoFilterEnabled { get; set; }
        [DataMember] public List<string> SelectedWorkPartsNoList { get; set; } = new List<string>();
    }

    /// <summary>加工開始の検索条件</summary>
    [DataContract]
    public class ProcessStartSearchCondition : IMcIdSelectableCondition, IDateRangeCondition, ISortableCondition
    {
        [DataMember] public DateTime FromDate { get; set; } = DateTime.Today;
        [DataMember] public DateTime ToDate { get; set; } = DateTime.Today;
        [DataMember] public bool McIdFilterEnabled { get; set; }
        [DataMember] public List<string> SelectedMcIdList { get; set; } = new List<string>();
        [DataMember] public string SortColumn { get; set; } = "StartDate";
        [DataMember] public bool Acending { get; set; }
        /// <summary>加工で絞り込むか</summary>
        [DataMember] public bool ProcessInfoEnabled { get; set; }
        [DataMember] public PipeProcessInfo ProcessInfo { get; set; } = new PipeProcessInfo();
    }

    /// <summary>加工中断の検索条件</summary>
    [DataContract]
    public class ProcessPauseSearchCondition : IMcIdSelectableCondition, IDateRangeCondition, ISortableCondition
    {
        [DataMember] public DateTime FromDate { get; set; } = DateTime.Today;
        [DataMember] public DateTime ToDate { get; set; } = DateTime.Today;
        [DataMember] public bool McIdFilterEnabled { get; set; }
        [DataMember] public List<string> SelectedMcIdList { get; set; } = new List<string>();
        [DataMember] public string SortColumn { get; set; } = "StartDate";
        [DataMember] public bool Acending { get; set; }
        /// <summary>停止要因で絞り込むか</summary>
        [DataMember] public bool PauseFactorFilterEnabled { get; set; }
    }

    /// <summary>アラームの検索条件</summary>
    [DataContract]
    public class AlarmSearchCondition : IDateRangeCondition
    {
        [DataMember] public DateTime FromDate { get; set; } = DateTime.Today;
        [DataMember] public DateTime ToDate { get; set; } = DateTime.Today;

        /// <summary>期間が正しいか</summary>
        public bool Valid => FromDate <= ToDate;
    }

    /// <summary>加工停止の検索条件</summary>
    [DataContract]
    public class ProcessStopSearchCondition : IDateRangeCondition
    {
        [DataMember] public DateTime FromDate { get; set; } = DateTime.Today;
        [DataMember] public DateTime ToDate { get; set; } = DateTime.Today;

        /// <summary>期間が正しいか</summary>
        public bool Valid => FromDate <= ToDate;
    }

    /// <summary>集計の検索条件</summary>
    [DataContract]
    public class AggregateSearchCondition : IDateRangeCondition
    {
        [DataMember] public DateTime FromDate { get; set; } = DateTime.Today;
        [DataMember] public DateTime ToDate { get; set; } = DateTime.Today;
    }
}
