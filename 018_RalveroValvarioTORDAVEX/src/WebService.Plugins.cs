/*
 * Forwards the plugin features' calls (transfer robot link settings and state, expendable parts,
 * process models, tool life resets, machining schedules) to MainService together with LoginKey,
 * with each call run through Execute. The calls that return a value pass Execute a
 * WebServiceExecuteArgs with a label and an anonymous object of the arguments; the void ones pass
 * the method's own name instead. UpdateExpendablePartsInfo puts only the info Id and IsNewInfo in
 * that object, not the whole args. The process-end search adapts the search that takes the
 * concrete condition type to the interface types a plugin uses.
 */
using System.Collections.Generic;
using System.Linq;
using GalleVio;
using GalleVio.AzureDb.Plugin;
using GalleVio.AzureDb.SearchConditions;
using GalleVio.AzureDb.SearchConditions.Plugin;
using GalleVio.ServiceArgses;
using GalleVio.SqlServerModel;

namespace Ralvero.Valvario.TORDAVEX
{
    public partial class WebService
    {
        #region 搬送ロボット連携
        /// <summary>
        /// 搬送ロボット連携設定を検索する
        /// </summary>
        public List<TransferLinkInfo> SearchTransferLinkInfo(SearchTransferLinkInfoArgs args)
            => Execute(
                new WebServiceExecuteArgs("||搬送ロボット連携設定の検索||",
                    new { args }),
                () => MainService.SearchTransferLinkInfo(LoginKey, args));

        /// <summary>
        /// 搬送ロボット連携設定を登録する
        /// </summary>
        public void UpdateTransferLinkInfo(UpdateTransferLinkInfoArgs args)
            => Execute(() => MainService.UpdateTransferLinkInfo(LoginKey, args),
                nameof(UpdateTransferLinkInfo));

        /// <summary>
        /// 搬送ロボット連携設定を削除する
        /// </summary>
        public void DeleteTransferLinkInfo(DeleteTransferLinkInfoArgs args)
            => Execute(() => MainService.DeleteTransferLinkInfo(LoginKey, args),
                nameof(DeleteTransferLinkInfo));

        /// <summary>
        /// 搬送ロボットの状態を検索する
        /// </summary>
        public List<TransferRobotArmStateInfo> SearchTransferState(SearchTransferStateArgs args)
            => Execute(
                new WebServiceExecuteArgs("||搬送ロボットの状態の検索||",
                    new { args }),
                () => MainService.SearchTransferState(LoginKey, args));

        /// <summary>
        /// 搬送ロボットの状態を登録する
        /// </summary>
        public void UpdateTransferState(UpdateTransferStateArgs args)
            => Execute(() => MainService.UpdateTransferState(LoginKey, args),
                nameof(UpdateTransferState));
        #endregion

        #region 消耗品
        /// <summary>
        /// 消耗品情報を登録・更新する
        /// </summary>
        public UpdateExpendablePartsInfoResult UpdateExpendablePartsInfo(UpdateExpendablePartsInfoArgs args)
            => Execute(
                new WebServiceExecuteArgs("||消耗品情報の更新||",
                    new { args.Info?.Id, args.IsNewInfo }),
                () => MainService.UpdateExpendablePartsInfo(LoginKey, args));
        #endregion

        #region 加工モデル
        /// <summary>
        /// 設備の加工モデルを取得する
        /// </summary>
        public List<McProcessModelInfo> GetMcProcessModelInfos(SearchMcProcessModelInfoArgs args)
            => Execute(
                new WebServiceExecuteArgs("||加工モデルの取得||",
                    new { args }),
                () => MainService.GetMcProcessModelInfos(LoginKey, args));

        /// <summary>
        /// 編集した加工モデルを登録する
        /// </summary>
        public void UpdateMcProcessModel(List<McProcessModelInfo> newItems)
            => Execute(() => MainService.UpdateMcProcessModel(LoginKey, newItems),
                nameof(UpdateMcProcessModel));
        #endregion

        #region 工具寿命・加工予定
        /// <summary>
        /// 工具寿命のリセットを要求する
        /// </summary>
        public void ToolLifeResetRequest(List<ToolLifeResetInfo> infos)
            => Execute(() => MainService.ToolLifeResetRequest(LoginKey, infos),
                nameof(ToolLifeResetRequest));

        /// <summary>
        /// 設備の加工予定を検索する
        /// </summary>
        public List<MachinerySchedule> SearchMachinerySchedule(SearchMachineryScheduleArgs args)
            => Execute(
                new WebServiceExecuteArgs("||加工予定の検索||",
                    new { args }),
                () => MainService.SearchMachinerySchedule(LoginKey, args));

        /// <summary>
        /// 加工終了を検索する(プラグイン用)
        /// </summary>
        public SearchResult<IProcessEnd> SearchDwhProcessEnd(IProcessEndSearchCondition condition, int limit, int offset)
        {
            // The explicit cast selects the overload that takes the concrete
            // ProcessEndSearchCondition, so the condition a plugin passes must be that class (or
            // null); any other implementation of IProcessEndSearchCondition throws
            // InvalidCastException here before any search runs.
            var result = SearchDwhProcessEnd((ProcessEndSearchCondition)condition, limit, offset);
            // SearchResult of the concrete type cannot be returned as SearchResult<IProcessEnd>,
            // so each element is re-typed and copied into a new list, while Count is carried over
            // unchanged; for example, 3 rows with Count 120 come back as a new 3-item list with
            // Count still 120.
            return new SearchResult<IProcessEnd>() { ResultList = result.ResultList.Cast<IProcessEnd>().ToList(), Count = result.Count };
        }
        #endregion
    }
}
