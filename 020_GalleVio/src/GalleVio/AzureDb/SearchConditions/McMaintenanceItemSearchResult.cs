/*
 * Carries the periodic inspection search results as two dictionaries: maintenance items keyed by
 * machine code, and inspections keyed by maintenance item Id. It can narrow both to a given set of
 * machines. Filter keeps the machines' items first, then keeps only the inspections whose key
 * matches the Id of a kept item, so the two dictionaries stay consistent.
 */
using Ralvero.Common.Data;
using GalleVio.SqlServerModel;
using System.Collections.Generic;
using System.Linq;

namespace GalleVio.AzureDb.SearchConditions
{
    /// <summary>
    /// WebAPPの定期点検一覧照会画面の検索結果
    /// </summary>
    public class McMaintenanceItemSearchResult
    {
        /// <summary>
        /// 渡された mcIds に含まれる工作機械のデータのみを持つ、新しいMcMaintenanceItemSearchResultを返す。
        /// </summary>
        /// <param name="mcIds">絞り込み条件とする工作機械コードの一覧。</param>
        /// <returns>絞り込みデータ</returns>
        public McMaintenanceItemSearchResult Filter(List<string> mcIds)
        {
            // Builds a new result and leaves this one unchanged.
            var filtered = new McMaintenanceItemSearchResult();
            filtered.McMaintenanceItems = McMaintenanceItems.
                Where(x => mcIds.Contains(x.Key)).ToDictionary();

            // Gathers the Ids of every item in every kept machine's list into one list. It is used
            // only for membership checks, so duplicates do no harm. Example: machine A with items
            // 1 and 2 plus machine B with item 3 give the list 1, 2, 3, and only inspections keyed
            // 1, 2 or 3 are kept.
            var allMaintIds = filtered.McMaintenanceItems.
                Aggregate(new List<string>(), (ls, x) =>
                {
                    ls.AddRange(x.Value.ToList(y => y.Id));
                    return ls;
                });
            filtered.McInspections = McInspections.
                Where(x => allMaintIds.Contains(x.Key)).ToDictionary();

            return filtered;
        }
        /// <summary>
        /// 検索結果の一つ目。
        /// </summary>
        public Dictionary<string, List<McMaintenanceItem>> McMaintenanceItems { get; set; } = new Dictionary<string, List<McMaintenanceItem>>();
        /// <summary>
        /// 検索結果の二つ目。
        /// </summary>
        public Dictionary<string, List<McInspection>> McInspections { get; set; } = new Dictionary<string, List<McInspection>>();
    }
}
