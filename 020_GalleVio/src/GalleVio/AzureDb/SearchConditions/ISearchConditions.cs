/*
 * Declares capability interfaces, so code can work with any search condition that filters by
 * process, machine, date range or sort column without knowing its class. It also declares empty
 * marker interfaces. Most filters pair an enabled flag with a list of selected values. The Plugin
 * namespaces hold read-only views of records, and ProcessPause and Alarm in AzureDbModels
 * implement IProcessPause and IAlarm.
 */
using System;
using System.Collections.Generic;

namespace GalleVio.AzureDb.SearchConditions
{
    /// <summary>加工(ワークID・品番・品名・工程名・メインプログラム)で絞り込める検索条件</summary>
    public interface IProcessFilterCondition
    {
        bool WorkIdFilterEnabled { get; set; }
        List<string> SelectedWorkIdList { get; set; }
        bool WorkPartsNoFilterEnabled { get; set; }
        List<string> SelectedWorkPartsNoList { get; set; }
        bool WorkPartsNameFilterEnabled { get; set; }
        List<string> SelectedWorkPartsNameList { get; set; }
        bool ProcessNameFilterEnabled { get; set; }
        List<string> SelectedProcessNameList { get; set; }
        bool MainProgramFilterEnabled { get; set; }
        List<string> SelectedMainProgramList { get; set; }
    }

    /// <summary>機械IDで絞り込める検索条件</summary>
    public interface IMcIdSelectableCondition
    {
        bool McIdFilterEnabled { get; set; }
        List<string> SelectedMcIdList { get; set; }
    }

    /// <summary>期間で絞り込む検索条件</summary>
    public interface IDateRangeCondition
    {
        DateTime FromDate { get; set; }
        DateTime ToDate { get; set; }
    }

    /// <summary>列で並べ替える検索条件</summary>
    public interface ISortableCondition
    {
        string SortColumn { get; set; }
        bool Acending { get; set; }
    }

    /// <summary>品番で絞り込める検索条件</summary>
    public interface IWorkPartsNoCondition
    {
        /// <summary>
        /// Get-only versions of the IProcessFilterCondition members with the same names. A class
        /// implementing that interface can satisfy this one with the same properties.
        /// </summary>
        bool WorkPartsNoFilterEnabled { get; }
        List<string> SelectedWorkPartsNoList { get; }
    }

    /// <summary>工程名で絞り込める検索条件</summary>
    public interface IProcessNameCondition
    {
        bool ProcessNameFilterEnabled { get; }
        List<string> SelectedProcessNameList { get; }
    }

    /// <summary>履歴エクスポートに使える検索条件</summary>
    public interface IHistoryExportCondition
    {
    }
}

namespace GalleVio.AzureDb.SearchConditions.Plugin
{
    /// <summary>加工終了の検索条件(プラグイン用)</summary>
    public interface IProcessEndSearchCondition
    {
    }
}

namespace GalleVio.AzureDb.Plugin
{
    /// <summary>加工終了(プラグイン用)</summary>
    public interface IProcessEnd
    {
    }

    /// <summary>集計(プラグイン用)</summary>
    public interface IAggregate
    {
    }

    /// <summary>加工中断(プラグイン用)</summary>
    public interface IProcessPause
    {
        /// <summary>
        /// Exposes the start, the pause and working durations, and the program position. EndDate
        /// and PauseFactor of ProcessPause are not included.
        /// </summary>
        string McId { get; }
        DateTime StartDate { get; }
        double PauseTime { get; }
        double WorkerLinkWorkingTime { get; }
        string WorkPartsNo { get; }
        string ProcessName { get; }
        string MainPrgNo { get; }
        string NowPrgNo { get; }
        int? PrgRow { get; }
    }

    /// <summary>計測開始・終了(プラグイン用)</summary>
    public interface IMeasStartEnd
    {
    }

    /// <summary>アラーム(プラグイン用)</summary>
    public interface IAlarm
    {
        /// <summary>
        /// Alarm implements all five members, so plugins see the whole record.
        /// </summary>
        string McId { get; }
        string AlarmNo { get; }
        string AlarmContent { get; }
        DateTime AlarmStartDate { get; }
        DateTime AlarmEndDate { get; }
    }
}
