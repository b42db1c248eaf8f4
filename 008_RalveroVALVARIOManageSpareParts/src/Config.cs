/*
 * Loads and saves this plug-in's settings, which are the machines last searched and which table
 * columns are shown. The Flow property is built fresh on each read or write and is handed to the
 * base class's ReadInner/WriteInner overrides.
 */
using System.Collections.Generic;
using Ralvero.Common.Data;

namespace Ralvero.VALVARIO.ManageSpareParts
{
    /// <summary>消耗品・予備品管理の設定: the machines searched last and the columns shown.</summary>
    public class Config : ConfigBase
    {
        public List<string> SelectedMcIds { get; set; } = new List<string>();

        /// <summary>Column (member) → shown.</summary>
        public Dictionary<string, bool> ClmVisibles { get; } = new Dictionary<string, bool>();

        private IniFlow<Config> Flow
        {
            get
            {
                var flow = new IniFlow<Config>(this);
                // When the ini has no value for this key, SelectedMcIds falls back to an empty
                // list.
                flow.Add(x => x.SelectedMcIds, new List<string>());
                // Each column member is stored under the ClmVisibles section as its own key,
                // paired with a shown/hidden flag.
                flow.AddDictionary(ClmVisibles, nameof(ClmVisibles));
                return flow;
            }
        }

        protected override bool ReadInner(IniBase ini) => Flow.Read(ini);

        protected override bool WriteInner(IniBase ini, bool all) => Flow.Write(ini, all);
    }
}
