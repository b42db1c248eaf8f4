/*
 * Describes the monitor's shortcut file. The fixed Guid marks the file's kind, and an IniFlow
 * reads and writes the machine ids (McIds, from the base class) with the list's sort item and
 * order.
 */
using System.Windows.Forms;
using Ralvero.Common.Data;
using Ralvero.VALVARIO.KMLib.ShareConfigs;

namespace Ralvero.VALVARIO.ToolLifeMonitor
{
    /// <summary>工具寿命モニターの共有設定 (.komv): the machines and the list's order.</summary>
    public class ToolLifeMonitorShareConfig : DataShareConfigBase
    {
        /// <summary>
        /// Must stay the same: the plug-in compares a file's config guid with this value before it
        /// reads the file as this config.
        /// </summary>
        public const string Guid = "5B7E2C90-4A1D-4E3F-9C62-8D0F1A7B3E54";

        public override string ConfigGuid => Guid;

        public ToolSortItem ToolSortItem { get; set; } = ToolSortItem.ToolNo;

        public SortOrder ToolSortOrderItem { get; set; } = SortOrder.Ascending;

        private IniFlow<ToolLifeMonitorShareConfig> Flow
        {
            get
            {
                var flow = new IniFlow<ToolLifeMonitorShareConfig>(this);
                // McIds is listed first, with an empty list as its default.
                flow.Add(x => x.McIds, new System.Collections.Generic.List<string>());
                flow.Add(x => x.ToolSortItem, ToolSortItem.ToolNo);
                flow.Add(x => x.ToolSortOrderItem, SortOrder.Ascending);
                return flow;
            }
        }

        protected override bool ReadInner(IniBase ini) => Flow.Read(ini);

        protected override bool WriteInner(IniBase ini, bool all) => Flow.Write(ini, all);
    }
}
