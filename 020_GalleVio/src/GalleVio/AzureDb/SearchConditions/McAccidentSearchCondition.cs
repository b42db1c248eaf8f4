/*
 * Holds the search settings for the machine failure and repair status list screen and saves and
 * loads them through an IniFlow filled in the constructor. ReadInner and WriteInner hand loading
 * and saving to that flow. Validate replaces null selection lists with empty ones. The accident
 * date period counts as set only when both ends are non-default, and OperationFormName supplies a
 * fixed screen name when FormName is blank.
 */
using Ralvero.Common.Data;
using System;
using System.Collections.Generic;
using System.Linq.Expressions;

namespace GalleVio.AzureDb.SearchConditions
{
    /// <summary>
    /// WebAPPの故障・修理状況一覧照会画面の検索条件
    /// </summary>
    public class McAccidentSearchCondition : ConfigBase
        , IUserOperationInfo
        , IMcIdSelectableCondition
        , ISortableCondition
    {
        /// <summary>
        /// Built once in the constructor and used by ReadInner and WriteInner.
        /// </summary>
        private IniFlow<McAccidentSearchCondition> Flow { get; }

        /// <summary>
        /// 操作履歴用の画面名
        /// </summary>
        public string FormName { get; set; }

        /// <summary>
        /// 工作機械コード（モニター名）條件フィルタを有効とするかどうか。
        /// </summary>
        public bool McIdFilterEnabled { get; set; }

        /// <summary>
        /// <see cref="McIdFilterEnabled"/> が <c>true</c> のとき、
        /// 条件として使用される工作機械コード（モニター名）の一覧。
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
        /// 完了データの表示期限
        /// </summary>
        public DateTime CompletedMinEndDate { get; set; }

        /// <summary>
        /// 完了済みのものだけ表示するかどうか
        /// </summary>
        public bool OnlyCompleted { get; set; }

        /// <summary>
        /// 完了予定日で絞り込むフィルタ条件の開始日付。
        /// </summary>
        public DateTime EndFromDate { get; set; }

        /// <summary>
        /// 完了予定日で絞り込むフィルタ条件の終了日付。
        /// </summary>
        public DateTime EndToDate { get; set; }

        /// <summary>
        /// 故障発生日からのフィルタ条件の開始日付。
        /// </summary>
        public DateTime AccidentFromDate { get; set; }

        /// <summary>
        /// 故障発生日までのフィルタ条件の終了日付。
        /// </summary>
        public DateTime AccidentToDate { get; set; }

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
        /// 故障発生日の期間が有効とするかどうか。
        /// <see cref="AccidentFromDate"/>, <see cref="AccidentToDate"/> がいずれもデフォルト値でないとき、期間が有効になる。
        /// </summary>
        public bool AccidentPeriodEnabled => AccidentFromDate.IsDefault().Not() && AccidentToDate.IsDefault().Not();

        /// <summary></summary>
        public McAccidentSearchCondition()
        {
            Flow = new IniFlow<McAccidentSearchCondition>(this);

            Flow.Add(x => x.McIdFilterEnabled, false);
            Flow.Add(x => x.SelectedMcIdList, new List<string>());
            Flow.Add(x => x.Acending, true);
            Flow.Add(x => x.SortColumn, "Id");
            // Date settings are registered without a default value, unlike the flags, lists and
            // strings.
            Flow.Add(x => x.CompletedMinEndDate);
            Flow.Add(x => x.OnlyCompleted, false);
            Flow.Add(x => x.EndFromDate);
            Flow.Add(x => x.EndToDate);
            Flow.Add(x => x.FormName, "");
            Flow.Add(x => x.AccidentFromDate);
            Flow.Add(x => x.AccidentToDate);
            Flow.Add(x => x.MaintenanceStaffMailAddressFilterEnabled, false);
            Flow.Add(x => x.MaintenanceStaffMailAddressList, new List<string>());
        }
        protected override bool ReadInner(IniBase ini)
        {
            return Flow.Read(ini);
        }
        protected override bool WriteInner(IniBase ini, bool all)
        {
            return Flow.Write(ini, all);
        }
        /// <summary>
        /// Turns null lists into empty ones, so code that reads SelectedMcIdList or
        /// MaintenanceStaffMailAddressList after validation needs no null check.
        /// </summary>
        public override void Validate()
        {
            if (SelectedMcIdList == null)
            {
                SelectedMcIdList = new List<string>();
            }
            if (MaintenanceStaffMailAddressList == null)
            {
                MaintenanceStaffMailAddressList = new List<string>();
            }
        }
        /// <summary>
        /// These settings have no default file path.
        /// </summary>
        protected override string DefaultFilePath => "";

        /// <summary>
        /// <see cref="FormName"/> が空なら故障・修理状況という値が返ります。
        /// </summary>
        public string OperationFormName
        {
            // A FormName that is null, empty or only whitespace falls back to the fixed name. Any
            // other text is returned unchanged.
            get
            {
                if (FormName.IsNullOrWhiteSpace().Not())
                {
                    return FormName;
                }
                return "||故障・修理状況||";
            }
        }
    }
}
