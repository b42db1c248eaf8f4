/*
 * Holds the machine selection, an optional considered period and the screen name for the
 * improvement review history, all saved and loaded through an INI flow. InitForHistory fills in a
 * default two-year window ending today.
 */
using System;
using System.Collections.Generic;
using Ralvero.Common.Data;

namespace GalleVio.AzureDb.SearchConditions
{
    public class KaizenConsiderResultSearchCondition : ConfigBase, IUserOperationInfo
    {
        private const string HistoryFormName = "||改善検討履歴||";
        private IniFlow<KaizenConsiderResultSearchCondition> Flow { get; }

        /// <summary>
        /// 帳票タイトルに表示する画面名（改善）
        /// </summary>
        public string FormName { get; set; }

        public DateTime ConsideredFromDate { get; set; }
        public DateTime ConsideredToDate { get; set; }

        /// <summary>
        /// True only when both dates differ from their default value, so leaving either one unset
        /// makes this false.
        /// </summary>
        public bool ConsideredPeriodEnabled => !ConsideredFromDate.IsDefault() && !ConsideredToDate.IsDefault();

        public List<string> SelectedMcIdList { get; set; } = new List<string>();

        public KaizenConsiderResultSearchCondition()
        {
            Flow = new IniFlow<KaizenConsiderResultSearchCondition>(this);
            Flow.Add(x => x.SelectedMcIdList, new List<string>());
            Flow.Add(x => x.FormName, "");
            Flow.Add(x => x.ConsideredFromDate, default(DateTime), false);
            Flow.Add(x => x.ConsideredToDate, default(DateTime), false);
        }

        public void InitForHistory(List<string> mcIds = null)
        {
            // The window ends today and starts one day after the same date two years earlier, so
            // it covers two years of days.
            ConsideredFromDate = DateTime.Today.AddYears(-2).AddDays(1);
            ConsideredToDate = DateTime.Today;
            // A null argument keeps the current selection.
            SelectedMcIdList = mcIds ?? SelectedMcIdList;
            FormName = HistoryFormName;
        }

        protected override bool ReadInner(IniBase ini)
            => Flow.Read(ini);

        protected override bool WriteInner(IniBase ini, bool all)
            => Flow.Write(ini, all);

        public override void Validate()
        {
            // Validate only replaces a null machine list with an empty one.
            if (SelectedMcIdList == null)
                SelectedMcIdList = new List<string>();
        }

        protected override string DefaultFilePath
            => "";

        public string OperationFormName
        {
            get
            {
                // A blank or whitespace FormName falls back to the history screen name.
                if (!FormName.IsNullOrWhiteSpace())
                    return FormName;

                return HistoryFormName;
            }
        }
    }
}
