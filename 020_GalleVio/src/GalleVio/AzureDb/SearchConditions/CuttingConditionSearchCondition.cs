/*
 * Holds a cutting-condition search made of a date range, a machine selection, a sort order and a
 * tool-diameter range. The constructor registers each setting with its default in ConditionFlow,
 * which ReadInner and WriteInner use to persist them. GetWheres turns these settings into SQL
 * WHERE fragments that refer to the properties as parameters.
 */
using System;
using System.Collections.Generic;
using Ralvero.Common.Data;

namespace GalleVio.AzureDb.SearchConditions
{
    /// <summary>
    /// 切削条件の検索条件: 期間、機械、工具径で絞り込みます。
    /// </summary>
    public class CuttingConditionSearchCondition : ConfigBase, IUserOperationInfo, IMcIdSelectableCondition, IDateRangeCondition, ISortableCondition
    {
        /// <summary>
        /// Virtual, so a subclass may override it. Here it returns the display name of
        /// MessageType.LatestCuttingCondition.
        /// </summary>
        public virtual string OperationFormName => MessageType.LatestCuttingCondition.Name();

        public DateTime FromDate { get; set; } = DateTime.Today;
        public DateTime ToDate { get; set; } = DateTime.Today;
        public bool McIdFilterEnabled { get; set; }
        public List<string> SelectedMcIdList { get; set; } = new List<string>();
        public string SortColumn { get; set; } = "Date";
        public bool Acending { get; set; }

        /// <summary>工具径で絞り込むか</summary>
        public bool ToolDiameterFilterEnabled { get; set; }
        public double ToolDiameterMin { get; set; }
        public double ToolDiameterMax { get; set; }

        /// <summary>この条件の項目を読み書きする流れ(派生クラスが自分の流れに加える)</summary>
        protected IniFlow<CuttingConditionSearchCondition> ConditionFlow { get; }

        public CuttingConditionSearchCondition()
        {
            ConditionFlow = new IniFlow<CuttingConditionSearchCondition>(this);
            ConditionFlow.Add(x => x.FromDate, DateTime.Today, false);
            ConditionFlow.Add(x => x.ToDate, DateTime.Today, false);
            ConditionFlow.Add(x => x.McIdFilterEnabled, false);
            ConditionFlow.Add(x => x.SelectedMcIdList, new List<string>());
            ConditionFlow.Add(x => x.SortColumn, "Date");
            ConditionFlow.Add(x => x.Acending, false);
            ConditionFlow.Add(x => x.ToolDiameterFilterEnabled, false);
            ConditionFlow.Add(x => x.ToolDiameterMin, 0.0);
            ConditionFlow.Add(x => x.ToolDiameterMax, 0.0);
        }

        protected override bool ReadInner(IniBase ini) => ConditionFlow.Read(ini);

        protected override bool WriteInner(IniBase ini, bool all) => ConditionFlow.Write(ini, all);

        /// <summary>WHERE句の条件(値は同名のプロパティを@付きのパラメーターとして渡す)</summary>
        /// <param name="filterMcIdOnly">機械だけで絞り込むか</param>
        /// <param name="mcIds">属性ごとの機械ID</param>
        public List<string> GetWheres(bool filterMcIdOnly, Dictionary<DataAttributeKey, List<string>> mcIds)
        {
            var list = new List<string>();
            // The machine condition is always first, and it is the only one when filterMcIdOnly is
            // true. It is built from mcIds, not from SelectedMcIdList.
            list.Add(DbHelper.CreateWhereStr("McId", nameof(DataAttributeKey.DataAttributeStr), mcIds));
            if (filterMcIdOnly)
            {
                return list;
            }
            // These parameter names must stay equal to the property names FromDate, ToDate,
            // ToolDiameterMin and ToolDiameterMax.
            list.Add("Date >= @FromDate");
            // Adding one day makes ToDate inclusive. With FromDate and ToDate both set to today,
            // rows from today's 00:00 up to just before the next midnight match.
            list.Add("Date < DATEADD(day, 1, @ToDate)");
            if (ToolDiameterFilterEnabled)
            {
                // BETWEEN includes both ends, so Min 6 and Max 10 match both 6 and 10, and Min
                // above Max matches nothing. When the filter is off, both values are ignored.
                list.Add("ToolDiameter Between @ToolDiameterMin And @ToolDiameterMax");
            }
            return list;
        }
    }
}
