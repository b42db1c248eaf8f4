/*
 * Holds the search settings for the periodic inspection list screen, saves and loads them through
 * an IniFlow built in the constructor, and exposes both date periods as Range values. By default
 * the scheduled-date period covers twelve whole months, from six months before the current month
 * to five months after it. Validate snaps the scheduled dates to month boundaries and replaces
 * null lists with empty ones, but leaves the MMS output dates as set. Each period counts as
 * enabled only when both of its ends are non-default.
 */
using Ralvero.Common.Data;
using GalleVio.SqlServerModel;
using System;
using System.Collections.Generic;
using System.Linq.Expressions;

namespace GalleVio.AzureDb.SearchConditions
{
    /// <summary>
    /// WebAPPの定期点検一覧照会画面の検索条件
    /// </summary>
    public class McMaintenanceItemSearchCondition : ConfigBase
        , IUserOperationInfo
        , IMcIdSelectableCondition
        , ISortableCondition
    {
        /// <summary>
        /// Built once in the constructor and used by ReadInner and WriteInner.
        /// </summary>
        private IniFlow<McMaintenanceItemSearchCondition> Flow { get; }

        /// <summary>
        /// 実施予定日時の検索開始日時
        /// </summary>
        public DateTime InspectionScheguledFromDate { get; set; }

        /// <summary>
        /// 実施予定日時の検索終了日時
        /// </summary>
        public DateTime InspectionScheguledToDate { get; set; }

        /// <summary>
        /// 工作機械コード（モニター名）條件フィルタを有効とするかどうか。
        /// </summary>
        public bool McIdFilterEnabled { get; set; }

        /// <summary>
        /// <see cref="McIdFilterEnabled"/>が <c>true</c> のときに限り有効である。
        /// 条件として使用される工作機械コード（モニター名）の一覧を指定する。
        /// </summary>
        public List<string> SelectedMcIdList { get; set; } = new List<string>();

        /// <summary>
        /// 昇順かどうか。
        /// </summary>
        public bool Acending { get; set; }

        /// <summary>
        /// 並び替えに使用する列名。
        /// </summary>
        public string SortColumn { get; set; } = "";

        /// <summary>
        /// MMS出来高の検索開始日時
        /// </summary>
        public DateTime InspectionWholeFromDate { get; set; }

        /// <summary>
        /// MMS出来高の検索終了日時
        /// </summary>
        public DateTime InspectionWholeToDate { get; set; }

        /// <summary>
        /// 保守担当者で絞るフィルタ条件が有効かどうか。
        /// </summary>
        public bool MaintenanceStaffMailAddressFilterEnabled { get; set; }

        /// <summary>
        /// <see cref="MaintenanceStaffMailAddressFilterEnabled"/> が <c>true</c> のとき、
        /// 条件として使用される保守担当者メールアドレスの一覧。
        /// </summary>
        public List<string> MaintenanceStaffMailAddressList { get; set; } = new List<string>();

        /// <summary>
        /// 操作履歴用の画面名。
        /// </summary>
        public string FormName { get; set; }

        /// <summary>
        /// 実施予定日条件が有効かどうか。
        /// </summary>
        public bool InspectionScheguledPeriodEnabled => InspectionScheguledFromDate.IsDefault().Not() && InspectionScheguledToDate.IsDefault().Not();

        /// <summary>
        /// MMS出来高条件が有効かどうか。
        /// </summary>
        public bool InspectionWholePeriodEnabled => InspectionWholeFromDate.IsDefault().Not() && InspectionWholeToDate.IsDefault().Not();

        /// <summary>
        /// 実施予定日の開始～終了。
        /// </summary>
        public Range<DateTime> InspectionScheguledFromToDateRange => new Range<DateTime>(InspectionScheguledFromDate, InspectionScheguledToDate);

        /// <summary>
        /// MMS出来高の開始～終了。
        /// </summary>
        public Range<DateTime> InspectionWholeFromToDateRange => new Range<DateTime>(InspectionWholeFromDate, InspectionWholeToDate);

        /// <summary></summary>
        public McMaintenanceItemSearchCondition()
        {
            Flow = new IniFlow<McMaintenanceItemSearchCondition>(this);
            Flow.Add(x => x.McIdFilterEnabled, false);
            // Example: if today falls in month M, the start is the first day of M minus six
            // months, and the next line sets the end to the last day of M plus five months.
            // Together they span twelve whole months, counting the current one.
            Flow.Add(x => x.InspectionScheguledFromDate, DateTime.Today.ToFirstDayOfMonth().AddMonths(-6));
            Flow.Add(x => x.InspectionScheguledToDate, DateTime.Today.ToFirstDayOfMonth().AddMonths(5).ToLastDayOfMonth());
            Flow.Add(x => x.SelectedMcIdList, new List<string>());
            Flow.Add(x => x.Acending, true);
            Flow.Add(x => x.SortColumn, "McId");
            // The MMS output dates have no default, so that period stays disabled until both ends
            // are set.
            Flow.Add(x => x.InspectionWholeFromDate);
            Flow.Add(x => x.InspectionWholeToDate);
            Flow.Add(x => x.MaintenanceStaffMailAddressFilterEnabled, false);
            Flow.Add(x => x.MaintenanceStaffMailAddressList, new List<string>());
            Flow.Add(x => x.FormName, "");

        }
        protected override bool ReadInner(IniBase ini)
        {
            return Flow.Read(ini);
        }
        protected override bool WriteInner(IniBase ini, bool all)
        {
            return Flow.Write(ini, all);
        }
        public override void Validate()
        {
            // Set scheduled dates are snapped to whole months on every validation. For example
            // 2024-03-17 to 2024-05-02 becomes 2024-03-01 to 2024-05-31, so a range set by hand
            // never cuts a month in half.
            InspectionScheguledFromDate = InspectionScheguledFromDate.ToFirstDayOfMonth();
            // A default end date is left alone, because moving it to the last day of its month
            // would make it non-default and so turn InspectionScheguledPeriodEnabled on.
            InspectionScheguledToDate = InspectionScheguledToDate.IsDefault() ? InspectionScheguledToDate : InspectionScheguledToDate.ToLastDayOfMonth();
            // Null lists become empty ones, so code that reads them after validation needs no null
            // check.
            if (SelectedMcIdList == null)
            {
                SelectedMcIdList = new List<string>();
            }
            if (MaintenanceStaffMailAddressList == null)
            {
                MaintenanceStaffMailAddressList = new List<string>();
            }
        }
        protected override string DefaultFilePath => "";

        /// <summary>
        /// <see cref="FormName"/> が空なら定期点検という値が返ります。
        /// </summary>
        public string OperationFormName
        {
            get
            {
                // A FormName that is null, empty or only whitespace falls back to the fixed name.
                // Any other text is returned unchanged.
                if (FormName.IsNullOrWhiteSpace().Not())
                {
                    return FormName;
                }
                return "||定期点検||";
            }
        }
    }
}
