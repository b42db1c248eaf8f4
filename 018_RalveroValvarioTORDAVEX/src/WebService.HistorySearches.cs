using GalleVio;
using GalleVio.AzureDb;
using GalleVio.AzureDb.SearchConditions;

namespace Ralvero.Valvario.TORDAVEX
{
    public partial class WebService
    {
        #region 履歴検索(履歴検索画面の種類)
        /// <summary>
        /// アラームを検索する
        /// </summary>
        public SearchResult<Alarm> SearchDwhAlarm(AlarmSearchCondition condition, int limit, int offset)
            => Execute(
                new WebServiceExecuteArgs("||アラームの検索||",
                    new { condition, limit, offset }),
                () => MainService.SearchDwhAlarm2(LoginKey, condition, limit, offset));

        /// <summary>
        /// AIアラームを検索する
        /// </summary>
        public SearchResult<AiAlarm> SearchDwhAiAlarm(AiAlarmSearchCondition condition, int limit, int offset)
            => Execute(
                new WebServiceExecuteArgs("||AIアラームの検索||",
                    new { condition, limit, offset }),
                () => MainService.SearchDwhAiAlarm(LoginKey, condition, limit, offset));

        /// <summary>
        /// 写真を検索する
        /// </summary>
        public SearchResult<Photo> SearchDwhPhoto(PhotoSearchCondition condition, int limit, int offset)
            => Execute(
                new WebServiceExecuteArgs("||写真の検索||",
                    new { condition, limit, offset }),
                () => MainService.SearchDwhPhoto(LoginKey, condition, limit, offset));

        /// <summary>
        /// 機械指標を検索する
        /// </summary>
        public SearchResult<McIndicatorData> SearchDwhMcIndicatorData(McIndicatorDataSearchCondition condition, int limit, int offset)
            => Execute(
                new WebServiceExecuteArgs("||機械指標の検索||",
                    new { condition, limit, offset }),
                () => MainService.SearchDwhMcIndicatorData(LoginKey, condition, limit, offset));

        /// <summary>
        /// 加工停止を検索する
        /// </summary>
        public SearchResult<ProcessStop> SearchDwhProcessStop(ProcessStopSearchCondition condition, int limit, int offset)
            => Execute(
                new WebServiceExecuteArgs("||加工停止の検索||",
                    new { condition, limit, offset }),
                () => MainService.SearchDwhProcessStop(LoginKey, condition, limit, offset));

        /// <summary>
        /// 切りくず交換を検索する
        /// </summary>
        public SearchResult<CuttingChipsChange> SearchDwhCuttingChipsChange(CuttingChipsChangeSearchCondition condition, int limit, int offset)
            => Execute(
                new WebServiceExecuteArgs("||切りくず交換の検索||",
                    new { condition, limit, offset }),
                () => MainService.SearchDwhCuttingChipsChange(LoginKey, condition, limit, offset));

        /// <summary>
        /// 生産数を検索する
        /// </summary>
        public SearchResult<ProductionVolume> SearchDwhProductionVolume(ProductionVolumeSearchCondition condition, int limit, int offset)
            => Execute(
                new WebServiceExecuteArgs("||生産数の検索||",
                    new { condition, limit, offset }),
                () => MainService.SearchDwhProductionVolume(LoginKey, condition, limit, offset));

        /// <summary>
        /// ツーリングリストを検索する
        /// </summary>
        public SearchResult<ToolingList> SearchDwhToolingList(ToolingListSearchCondition condition, int limit, int offset)
            => Execute(
                new WebServiceExecuteArgs("||ツーリングリストの検索||",
                    new { condition, limit, offset }),
                () => MainService.SearchDwhToolingList(LoginKey, condition, limit, offset));

        /// <summary>
        /// 溶接条件を検索する
        /// </summary>
        public SearchResult<WeldingCondition> SearchDwhWeldingCondition(WeldingConditionSearchCondition condition, int limit, int offset)
            => Execute(
                new WebServiceExecuteArgs("||溶接条件の検索||",
                    new { condition, limit, offset }),
                () => MainService.SearchDwhWeldingCondition(LoginKey, condition, limit, offset));

        /// <summary>
        /// 最新の溶接条件を検索する
        /// </summary>
        public SearchResult<LatestWeldingCondition> SearchDwhLatestWeldingCondition(WeldingConditionSearchCondition condition, int limit, int offset)
            => Execute(
                new WebServiceExecuteArgs("||最新の溶接条件の検索||",
                    new { condition, limit, offset }),
                () => MainService.SearchDwhLatestWeldingCondition(LoginKey, condition, limit, offset));

        /// <summary>
        /// 切削条件を検索する
        /// </summary>
        public SearchResult<CuttingCondition2> SearchDwhCuttingCondition(CuttingConditionSearchCondition condition, int limit, int offset)
            => Execute(
                new WebServiceExecuteArgs("||切削条件の検索||",
                    new { condition, limit, offset }),
                () => MainService.SearchDwhCuttingCondition3(LoginKey, condition, limit, offset));

        /// <summary>
        /// 最新の切削条件を検索する
        /// </summary>
        public SearchResult<LatestCuttingCondition2> SearchDwhLatestCuttingCondition(CuttingConditionSearchCondition condition, int limit, int offset)
            => Execute(
                new WebServiceExecuteArgs("||最新の切削条件の検索||",
                    new { condition, limit, offset }),
                () => MainService.SearchDwhLatestCuttingCondition3(LoginKey, condition, limit, offset));

        /// <summary>
        /// 匿名の切削条件を検索する
        /// </summary>
        public SearchResult<LatestCuttingCondition2> SearchDwhAnonymousCuttingCondition(AnonymousCuttingConditionSearchCondition condition, int limit, int offset)
            => Execute(
                new WebServiceExecuteArgs("||匿名の切削条件の検索||",
                    new { condition, limit, offset }),
                () => MainService.SearchDwhAnonymousCuttingCondition(LoginKey, condition, limit, offset));

        /// <summary>
        /// 計測開始・終了を検索する
        /// </summary>
        public SearchResult<MeasStartEnd> SearchDwhMeasStartEnd(MeasStartEndSearchCondition condition, int limit, int offset)
            => Execute(
                new WebServiceExecuteArgs("||計測開始・終了の検索||",
                    new { condition, limit, offset }),
                () => MainService.SearchDwhMeasStartEnd2(LoginKey, condition, limit, offset));

        /// <summary>
        /// 機械の溶接係数を取得する
        /// </summary>
        public WeldingCoefficient GetWeldingCoefficient(MachineInfoKey mcInfo)
            => Execute(
                new WebServiceExecuteArgs("||溶接係数の取得||",
                    new { mcInfo }),
                () => MainService.GetWeldingCoefficient(LoginKey, mcInfo));
        #endregion

        #region 稼働率
        /// <summary>
        /// 日ごとの稼働率の集計を取得する
        /// </summary>
        public SearchResult<AggDailyOperationRate> GetAggregatedDailyOperationRate(AggregateSearchCondition condition)
            => Execute(
                new WebServiceExecuteArgs("||日ごとの稼働率の取得||",
                    new { condition }),
                () => MainService.GetAggregatedDailyOperationRate(LoginKey, condition));
        #endregion

        #region リモート
        /// <summary>
        /// 設備のリモートの状態を取得する
        /// </summary>
        public GalleVio.SqlServerModel.RemoteState GetRemoteState(string remoteMcId)
            => Execute(
                new WebServiceExecuteArgs("||リモートの状態の取得||",
                    new { remoteMcId }),
                () => MainService.GetRemoteState(LoginKey, remoteMcId));
        #endregion
    }
}
