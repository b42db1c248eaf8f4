using System.Collections.Generic;
using System.Linq;
using Ralvero.Common.Data;

namespace Ralvero.VALVARIO.MailNotifications
{
    /// <summary>
    /// Which mail notification rules the settings window lists: those for the machines picked,
    /// those reaching an address with a keyword, those whose remarks hold a keyword (each when on).
    /// </summary>
    public class FilterCondition : ConfigBase
    {
        public bool McIdFilterEnabled { get; set; }
        public List<string> SelectedMcIdList { get; set; } = new List<string>();
        public bool MailAddressFilterEnabled { get; set; }
        public List<string> SelectedMailAddressList { get; set; } = new List<string>();
        public bool RemarksFilterEnabled { get; set; }
        public List<string> SelectedRemarksList { get; set; } = new List<string>();

        /// <summary>A keyword filter that is on has keywords and none of them is blank (a blank one would match every rule).</summary>
        public bool Valid
            => (MailAddressFilterEnabled.Not() || SelectedMailAddressList.Any() && SelectedMailAddressList.All(x => x.IsNullOrWhiteSpace().Not()))
            && (RemarksFilterEnabled.Not() || SelectedRemarksList.Any() && SelectedRemarksList.All(x => x.IsNullOrWhiteSpace().Not()));

        IniFlow<FilterCondition> Flow
        {
            get
            {
                var flow = new IniFlow<FilterCondition>(this);
                flow.Add(x => x.McIdFilterEnabled, false);
                flow.Add(x => x.SelectedMcIdList, new List<string>());
                flow.Add(x => x.MailAddressFilterEnabled, false);
                flow.Add(x => x.SelectedMailAddressList, new List<string>());
                flow.Add(x => x.RemarksFilterEnabled, false);
                flow.Add(x => x.SelectedRemarksList, new List<string>());
                return flow;
            }
        }

        protected override bool ReadInner(IniBase ini) => Flow.Read(ini);

        protected override bool WriteInner(IniBase ini, bool all) => Flow.Write(ini, all);
    }
}
