/*
 * Defines two history search conditions. The crane-inspection condition adds nothing to its base,
 * and the consumable-change condition adds a name filter that it persists through its own IniFlow.
 */
using System.Collections.Generic;
using Ralvero.Common.Data;
using GalleVio.AzureDb.SearchConditions;

namespace GalleVio.AzureDb
{
    /// <summary>クレーン点検の検索条件</summary>
    public class CraneInspectionSearchCondition : HistorySearchConditionBase
    {
        public CraneInspectionSearchCondition()
            : base("Date")
        {
        }
    }

    /// <summary>消耗品交換の検索条件</summary>
    public class ConsumableChangeSearchCondition : HistorySearchConditionBase
    {
        public bool ConsumableNameFilterEnabled { get; set; }
        public List<string> SelectedConsumableNames { get; set; } = new List<string>();

        private IniFlow<ConsumableChangeSearchCondition> Flow { get; }

        public ConsumableChangeSearchCondition()
            : base("Date")
        {
            Flow = new IniFlow<ConsumableChangeSearchCondition>(this);
            // Chaining BaseFlow first lets one Read or Write cover the inherited settings as well
            // as the two added below, each registered with its default.
            Flow.AddFlow(BaseFlow);
            Flow.Add(x => x.ConsumableNameFilterEnabled, false);
            Flow.Add(x => x.SelectedConsumableNames, new List<string>());
        }

        protected override bool ReadInner(IniBase ini) => Flow.Read(ini);

        protected override bool WriteInner(IniBase ini, bool all) => Flow.Write(ini, all);
    }
}
