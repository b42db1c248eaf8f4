/*
 * Declares the history search conditions. Most of them only pass a column name to their base
 * constructor, usually "Date". Empty subclasses reuse their parent unchanged, so the latest and
 * anonymous cutting-condition searches inherit the date, machine and tool-diameter filtering of
 * CuttingConditionSearchCondition along with its form name. The two conditions that add a name
 * filter build their own IniFlow, chain the base flow first, and route ReadInner and WriteInner
 * through it.
 */
using System.Collections.Generic;
using Ralvero.Common.Data;

namespace GalleVio.AzureDb.SearchConditions
{
    /// <summary>工程記録の検索条件</summary>
    public class ProcessRecordSearchCondition : ProcessFilterSearchConditionBase
    {
        public bool DataNameFilterEnabled { get; set; }
        public List<string> SelectedDataNameList { get; set; } = new List<string>();

        private IniFlow<ProcessRecordSearchCondition> Flow { get; }

        public ProcessRecordSearchCondition()
            : base("Date")
        {
            Flow = new IniFlow<ProcessRecordSearchCondition>(this);
            // ProcessFlow brings in the base class's process-filter settings, so one Read or Write
            // covers those as well as the data-name filter.
            Flow.AddFlow(ProcessFlow);
            Flow.Add(x => x.DataNameFilterEnabled, false);
            Flow.Add(x => x.SelectedDataNameList, new List<string>());
        }

        protected override bool ReadInner(IniBase ini) => Flow.Read(ini);

        protected override bool WriteInner(IniBase ini, bool all) => Flow.Write(ini, all);
    }

    /// <summary>機械指標の検索条件</summary>
    public class McIndicatorDataSearchCondition : HistorySearchConditionBase
    {
        public bool IndicatorNameFilterEnabled { get; set; }
        public List<string> IndicatorNameList { get; set; } = new List<string>();

        private IniFlow<McIndicatorDataSearchCondition> Flow { get; }

        public McIndicatorDataSearchCondition()
            : base("Date")
        {
            Flow = new IniFlow<McIndicatorDataSearchCondition>(this);
            // Chains BaseFlow in the same way, so the base settings are read and written together
            // with the indicator-name filter.
            Flow.AddFlow(BaseFlow);
            Flow.Add(x => x.IndicatorNameFilterEnabled, false);
            Flow.Add(x => x.IndicatorNameList, new List<string>());
        }

        protected override bool ReadInner(IniBase ini) => Flow.Read(ini);

        protected override bool WriteInner(IniBase ini, bool all) => Flow.Write(ini, all);
    }

    /// <summary>計測開始・終了の検索条件</summary>
    public class MeasStartEndSearchCondition : HistorySearchConditionBase
    {
        /// <summary>
        /// Passes "StartDate" rather than "Date". McPowerOnOffSearchCondition inherits this as it
        /// stands.
        /// </summary>
        public MeasStartEndSearchCondition()
            : base("StartDate")
        {
        }
    }

    /// <summary>機械の電源入切の検索条件(計測開始・終了として検索)</summary>
    public class McPowerOnOffSearchCondition : MeasStartEndSearchCondition
    {
    }

    /// <summary>切りくず交換の検索条件</summary>
    public class CuttingChipsChangeSearchCondition : HistorySearchConditionBase
    {
        public CuttingChipsChangeSearchCondition()
            : base("Date")
        {
        }
    }

    /// <summary>生産数の検索条件</summary>
    public class ProductionVolumeSearchCondition : HistorySearchConditionBase
    {
        public ProductionVolumeSearchCondition()
            : base("Date")
        {
        }
    }

    /// <summary>ツーリングリストの検索条件</summary>
    public class ToolingListSearchCondition : HistorySearchConditionBase
    {
        /// <summary>
        /// The only condition here that passes a second argument, true, and it passes "McId"
        /// instead of a date column.
        /// </summary>
        public ToolingListSearchCondition()
            : base("McId", true)
        {
        }
    }

    /// <summary>溶接条件の検索条件</summary>
    public class WeldingConditionSearchCondition : HistorySearchConditionBase
    {
        public WeldingConditionSearchCondition()
            : base("Date")
        {
        }
    }

    /// <summary>最新の溶接条件の検索条件</summary>
    public class LatestWeldingConditionSearchCondition : WeldingConditionSearchCondition
    {
    }

    /// <summary>最新の切削条件の検索条件</summary>
    public class LatestCuttingConditionSearchCondition : CuttingConditionSearchCondition
    {
    }

    /// <summary>匿名の切削条件の検索条件(工具メーカー向け)</summary>
    public class AnonymousCuttingConditionSearchCondition : CuttingConditionSearchCondition
    {
    }
}
