/*
 * Holds the monitor's saved settings and maps them to an INI store. Each ConfigBase subclass
 * builds an IniFlow that lists its properties with their defaults, and ReadInner and WriteInner
 * hand the INI to that flow. SearchConfig adds ChartConfig and AppValues as child configs, so they
 * are read and written along with it. ChartConfig.Validate passes both chart hours through a fixed
 * range.
 */
using System.Collections.Generic;
using System.Windows.Forms;
using Ralvero.Common.Data;

namespace Ralvero.VALVARIO.ToolLifeMonitor
{
    /// <summary>工具寿命モニターの設定: the machines shown, the list's order, the schedule chart's range and the window's values.</summary>
    public class SearchConfig : ConfigBase
    {
        public List<string> SelectedMcs { get; set; } = new List<string>();

        public ToolSortItem ToolSortItem { get; set; } = ToolSortItem.ToolNo;

        public SortOrder ToolSortOrder { get; set; } = SortOrder.Ascending;

        public ChartConfig ChartConfig { get; } = new ChartConfig();

        /// <summary>The window's values when it sits on a dashboard.</summary>
        public AppValuesConfig AppValues { get; } = new AppValuesConfig();

        /// <summary>
        /// Built anew on each access; each entry's second argument is its default, matching the
        /// property initialisers above.
        /// </summary>
        private IniFlow<SearchConfig> Flow
        {
            get
            {
                var flow = new IniFlow<SearchConfig>(this);
                flow.Add(x => x.SelectedMcs, new List<string>());
                flow.Add(x => x.ToolSortItem, ToolSortItem.ToolNo);
                flow.Add(x => x.ToolSortOrder, SortOrder.Ascending);
                // Child configs go under the given names, so renaming these properties changes
                // where they are stored.
                flow.AddChildConfig(ChartConfig, nameof(ChartConfig));
                flow.AddChildConfig(AppValues, nameof(AppValues));
                return flow;
            }
        }

        protected override bool ReadInner(IniBase ini) => Flow.Read(ini);

        protected override bool WriteInner(IniBase ini, bool all) => Flow.Write(ini, all);
    }

    /// <summary>加工予定チャートの表示範囲 (hours before and after now)</summary>
    public class ChartConfig : ConfigBase
    {
        public double ChartMinHour { get; set; } = 12;

        public double ChartMaxHour { get; set; } = 24;

        /// <summary>
        /// Allowed hours, 1 to 168 (seven days); a new range object is made on each read.
        /// </summary>
        public Range<double> HourRange => new Range<double>(1, 168);

        private IniFlow<ChartConfig> Flow
        {
            get
            {
                var flow = new IniFlow<ChartConfig>(this);
                flow.Add(x => x.ChartMinHour, 12d);
                flow.Add(x => x.ChartMaxHour, 24d);
                return flow;
            }
        }

        protected override bool ReadInner(IniBase ini) => Flow.Read(ini);

        protected override bool WriteInner(IniBase ini, bool all) => Flow.Write(ini, all);

        /// <summary>
        /// Each hour is checked on its own against HourRange; the two are not compared, as one
        /// counts back from now and the other forward.
        /// </summary>
        public override void Validate()
        {
            ChartMinHour = HourRange.ValidateValue(ChartMinHour);
            ChartMaxHour = HourRange.ValidateValue(ChartMaxHour);
        }
    }

    /// <summary>工具一覧の並び順の項目</summary>
    public enum ToolSortItem
    {
        /// <summary>工具番号</summary>
        ToolNo,
        /// <summary>寿命消費率</summary>
        LifePercent,
    }
}
