/*
 * Carries the country, company, factory and user keys for an expendable and spare parts search,
 * plus its fixed screen name.
 */
using System.Collections.Generic;

namespace GalleVio.AzureDb.SearchConditions
{
    /// <summary>
    /// 消耗品・予備品情報の検索条件を格納するクラスです。
    /// </summary>
    public class ExpendablePartsInfoSearchCondition : IUserOperationInfo
    {
        public string OperationFormName
            => "||消耗品・予備品管理||";

        public List<ExpectablePartsKey> Keys { get; set; } = new List<ExpectablePartsKey>();
    }
}
