/*
 * Holds the search settings for AI abnormal-sound judgment results, saves and loads them through
 * an IniFlow filled in the constructor, and turns them into SQL WHERE fragments. ReadInner and
 * WriteInner hand all loading and saving to that flow. Valid rejects any enabled list filter whose
 * list is null or empty. GetWheres always emits the date and machine conditions, then adds one
 * fragment per enabled filter. The fragments use @-parameters named like this class's properties,
 * so whatever runs the query must bind values under those names.
 */
using Ralvero.Common.Data;
using GalleVio.Ai;
using GalleVio.SqlServerModel;
using System;
using System.Collections.Generic;
using System.Linq.Expressions;

namespace GalleVio.AzureDb.SearchConditions
{
    /// <summary>異音AI判定検索条件。</summary>
    public class AiAlarmSearchCondition : ConfigBase 
        , IUserOperationInfo
        , IHistoryExportCondition
        , IMcIdSelectableCondition
        , ISortableCondition
        , IDateRangeCondition
        , IWorkPartsNoCondition
        , IProcessNameCondition
        , IProcessFilterCondition
    {
        /// <summary>
        /// Built once in the constructor and then used by ReadInner and WriteInner. It holds each
        /// property registration together with its default.
        /// </summary>
        private IniFlow<AiAlarmSearchCondition> Flow { get; }

        /// <summary>開始日</summary>
        public System.DateTime FromDate { get; set; } = System.DateTime.Today;
        /// <summary>終了日</summary>
        public System.DateTime ToDate { get; set; } = System.DateTime.Today;

        /// <summary>昇順かどうか。</summary>
        public bool Acending { get; set; }
        /// <summary>並び替えに使用する列名。</summary>
        public string SortColumn { get; set; } = "";

        /// <summary>工作機械コード（モニター名）條件フィルタを有効とするかどうか。</summary>
        public bool McIdFilterEnabled { get; set; }
        /// <summary>
        /// <see cref="McIdFilterEnabled" />が<c>true</c>のとき、条件として使用される工作機械コード（モニター名）の一覧。
        /// </summary>
        public List<string> SelectedMcIdList { get; set; } = new List<string>();

        /// <summary>ワーク番号条件フィルタを有効とするかどうか。</summary>
        public bool WorkIdFilterEnabled { get; set; }
        /// <summary>条件として使用されるWorkIdの一覧。</summary>
        public List<string> SelectedWorkIdList { get; set; }

        /// <summary>物番条件フィルタを有効とするかどうか。</summary>
        public bool WorkPartsNoFilterEnabled { get; set; }
        /// <summary>条件として使用される物番の一覧。</summary>
        public List<string> SelectedWorkPartsNoList { get; set; }

        /// <summary>名称条件フィルタを有効とするかどうか。</summary>
        public bool WorkPartsNameFilterEnabled { get; set; }
        /// <summary>条件として使用される名称の一覧。</summary>
        public List<string> SelectedWorkPartsNameList { get; set; }

        /// <summary>工程名条件フィルタを有効とするかどうか。</summary>
        public bool ProcessNameFilterEnabled { get; set; }
        /// <summary>条件として使用される工程名の一覧。</summary>
        public List<string> SelectedProcessNameList { get; set; }

        /// <summary>工具番号条件フィルタを有効とするかどうか。</summary>
        public bool ToolNoFilterEnabled { get; set; }
        /// <summary>条件として使用される工具番号の一覧。</summary>
        public List<int> SelectedToolNoList { get; set; }

        /// <summary>主プログラム番号条件フィルタを有効とするかどうか。</summary>
        public bool MainProgramFilterEnabled { get; set; }
        /// <summary>条件として使用される主プログラム番号の一覧。</summary>
        public List<string> SelectedMainProgramList { get; set; }

        /// <summary>判定名称</summary>
        public bool LearningResultNameFilterEnabled { get; set; }
        /// <summary>判定名称</summary>
        public List<string> SelectedLearningResultNameList { get; set; }

        /// <summary>区分条件フィルタを有効とするかどうか。</summary>
        public bool ResultEnabled { get; set; }
        /// <summary>条件として使用される区分の一覧。</summary>
        public List<AiAlarmResultType> SelectedResultList { get; set; }

        /// <summary>相関係数条件フィルタを有効とするかどうか。</summary>
        public bool MaxAbnormalValueEnabled { get; set; }

        /// <summary>相関係数の最小値。</summary>
        public double MaxAbnormalValueMin { get; set; }

        /// <summary></summary>
        public AiAlarmSearchCondition()
        {
            Flow = new IniFlow<AiAlarmSearchCondition>(this);

            // Each setting that ReadInner and WriteInner persist is registered here with its
            // default, so a new property needs its own Add call to be loaded and saved. These
            // defaults are separate from the property initializers above: for instance, Acending
            // defaults to true and SortColumn to StartDate here.
            Flow.Add(x => x.FromDate, System.DateTime.Today);
            Flow.Add(x => x.ToDate, System.DateTime.Today);
            Flow.Add(x => x.Acending, true);
            Flow.Add(x => x.SortColumn, "StartDate");
            Flow.Add(x => x.McIdFilterEnabled, false);
            Flow.Add(x => x.SelectedMcIdList, new List<string>());
            Flow.Add(x => x.WorkIdFilterEnabled, false);
            Flow.Add(x => x.SelectedWorkIdList, new List<string>());
            Flow.Add(x => x.WorkPartsNoFilterEnabled, false);
            Flow.Add(x => x.SelectedWorkPartsNoList, new List<string>());
            Flow.Add(x => x.WorkPartsNameFilterEnabled, false);
            Flow.Add(x => x.SelectedWorkPartsNameList , new List<string>());
            Flow.Add(x => x.ProcessNameFilterEnabled, false);
            Flow.Add(x => x.SelectedProcessNameList, new List<string>());
            Flow.Add(x => x.ToolNoFilterEnabled, false);
            Flow.Add(x => x.SelectedToolNoList, new List<int>());
            Flow.Add(x => x.MainProgramFilterEnabled, false);
            Flow.Add(x => x.SelectedMainProgramList, new List<string>());
            Flow.Add(x => x.LearningResultNameFilterEnabled, false);
            Flow.Add(x => x.SelectedLearningResultNameList, new List<string>());
            Flow.Add(x => x.ResultEnabled, false);
            Flow.Add(x => x.SelectedResultList, new List<AiAlarmResultType>());
            Flow.Add(x => x.MaxAbnormalValueEnabled, false);
            Flow.Add(x => x.MaxAbnormalValueMin, 0.0);

        }
        /// <summary>
        /// The screen name for the operation history comes from the alarm message type, not from a
        /// settable property.
        /// </summary>
        public string OperationFormName => MessageType.Alarm.Name();

        protected override bool ReadInner(IniBase ini)
        {
            return Flow.Read(ini);
        }
        protected override bool WriteInner(IniBase ini, bool all)
        {
            return Flow.Write(ini, all);
        }
        /// <summary>
        /// Makes no corrections. Lists that stay null are handled by Valid through IsNullOrEmpty.
        /// </summary>
        public override void Validate()
        {
        }

        /// <summary>有効なものならtrue。</summary>
        public bool Valid
        {
            // Checks each enabled list filter in turn and returns false at the first one whose
            // list is null or empty. A disabled filter is never checked, so its list may be null.
            // The MaxAbnormalValue filter and the date range are not checked here.
            get
            {
                if (McIdFilterEnabled)
                {
                    if (SelectedMcIdList.IsNullOrEmpty())
                    {
                        return false;
                    }
                }
                if (WorkIdFilterEnabled)
                {
                    if (SelectedWorkIdList.IsNullOrEmpty())
                    {
                        return false;
                    }
                }
                if (WorkPartsNoFilterEnabled)
                {
                    if (SelectedWorkPartsNoList.IsNullOrEmpty())
                    {
                        return false;
                    }
                }
                if (WorkPartsNameFilterEnabled)
                {
                    if (SelectedWorkPartsNameList.IsNullOrEmpty())
                    {
                        return false;
                    }
                }
                if (ProcessNameFilterEnabled)
                {
                    if (SelectedProcessNameList.IsNullOrEmpty())
                    {
                        return false;
                    }
                }
                if (ToolNoFilterEnabled)
                {
                    if (SelectedToolNoList.IsNullOrEmpty())
                    {
                        return false;
                    }
                }
                if (MainProgramFilterEnabled)
                {
                    if (SelectedMainProgramList.IsNullOrEmpty())
                    {
                        return false;
                    }
                }
                if (LearningResultNameFilterEnabled)
                {
                    if (SelectedLearningResultNameList.IsNullOrEmpty())
                    {
                        return false;
                    }
                }
                if (ResultEnabled)
                {
                    if (SelectedResultList.IsNullOrEmpty())
                    {
                        return false;
                    }
                }
                return true;
            }
        }

        /// <summary>
        /// Builds the fragments in a fixed order: the two date bounds and the machine condition
        /// always, then one fragment per enabled filter. The machine condition comes from the mcIds
        /// argument, not from SelectedMcIdList or McIdFilterEnabled, so the caller decides which
        /// machines apply. The result is never empty, because three entries are always added.
        /// </summary>
        public IList<string> GetWheres(Dictionary<DataAttributeKey, List<string>> mcIds)
        {
            var wheres = new List<string>();
            wheres.Add("StartDate >= @FromDate");
            // Comparing below the day after ToDate keeps the whole of the ToDate day. With
            // FromDate and ToDate set to the same day, rows starting at any time that day match,
            // but a row starting at midnight of the next day does not.
            wheres.Add("StartDate < DATEADD(day, 1, @ToDate)");
            // Builds the machine condition on the McId and DataAttributeStr columns from the codes
            // grouped under each data attribute key.
            wheres.Add(DbHelper.CreateWhereStr(@"McId", "DataAttributeStr", mcIds));
            if (WorkIdFilterEnabled)
            {
                // Each text filter passes its whole selection list to the LIKE helper for its
                // column. No list is checked here; Valid is the check that rules out an enabled
                // filter with a null or empty list.
                wheres.Add(DbHelper.GenerateLikeStatement("WorkId", SelectedWorkIdList));
            }
            if (WorkPartsNoFilterEnabled)
            {
                // Parts numbers go through their own helper instead of the general LIKE statement.
                wheres.Add(DbHelper.GenerateLikeStatementForWorkPartsNo("WorkPartsNo", SelectedWorkPartsNoList));
            }
            if (WorkPartsNameFilterEnabled)
            {
                wheres.Add(DbHelper.GenerateLikeStatement("WorkPartsName", SelectedWorkPartsNameList));
            }
            if (ProcessNameFilterEnabled)
            {
                wheres.Add(DbHelper.GenerateLikeStatement("ProcessName", SelectedProcessNameList));
            }
            if (ToolNoFilterEnabled)
            {
                // Tool numbers are ints, so they use the list variant of the LIKE helper.
                wheres.Add(DbHelper.GenerateLikeStatementForList("ToolNo", SelectedToolNoList));
            }
            if (MainProgramFilterEnabled)
            {
                wheres.Add(DbHelper.GenerateLikeStatement("MainPrgNo", SelectedMainProgramList));
            }
            if (LearningResultNameFilterEnabled)
            {
                // A row matches when either its learning result name or its row display name is in
                // the selected list. Both IN statements use the same list.
                var s1 = DbHelper.GenerateInStatement("LearningResultName", SelectedLearningResultNameList);
                var s2 = DbHelper.GenerateInStatement("RowDisplayName", SelectedLearningResultNameList);
                // The parentheses keep the OR together as one entry, so joining the fragments
                // cannot split it apart.
                wheres.Add($"({s1} OR {s2})");
            }
            if (ResultEnabled)
            {
                // The whole list of result types is bound through a single parameter named
                // SelectedResultList.
                wheres.Add("ResultType IN @SelectedResultList");
            }
            if (MaxAbnormalValueEnabled)
            {
                // Depends only on its own flag. Valid does not check it, and the default minimum
                // of 0.0 is an accepted value.
                wheres.Add("MaxAbnormalValue >= @MaxAbnormalValueMin");
            }
            return wheres;
        }
    }
}
