/*
 * Thin client wrappers over the server's functions: mail notifications, manuals, consumables,
 * sampling settings, user and PC authentication, machines, files and history searches. Each method
 * reads MainService and LoginKey when it runs, so Login must have succeeded first. Queries pass
 * Execute a label plus an anonymous object of their arguments, and sometimes the machine ids.
 * Commands with no result go through Execute(Action, name), which logs under the method's name. A
 * few wrappers do extra work on the client: GetDisableAppMenuIds keeps only the server's ids that
 * appear in menuIds, GetMcInfo asks for a one-element id list and takes FirstOrDefault (null when
 * the server returns nothing), and ReadFiles and ReadBackupFiles write the received contents to
 * disk through SaveFiles.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using GalleVio;
using GalleVio.AzureDb;
using GalleVio.AzureDb.SearchConditions;
using GalleVio.EdgeDevices;
using GalleVio.Mobile;
using GalleVio.RemoteSupportFunc;
using GalleVio.ServiceArgses;
using GalleVio.SqlServerModel;
using Ralvero.Common;
using Ralvero.Common.Data;

namespace Ralvero.Valvario.TORDAVEX
{
    public partial class WebService
    {
        #region メール通知
        /// <summary>
        /// メール通知設定リストを取得する
        /// </summary>
        public List<MailNotificationData> GetMailNotificationDatas()
            => Execute(
                new WebServiceExecuteArgs("||メール通知設定リストを取得||",
                    null), () => MainService
                    .GetMailNotificationDatas(LoginKey));

        /// <summary>
        /// メール通知設定を登録する
        /// </summary>
        /// <param name="data">メール通知設定</param>
        public void AddMailNotificationData(MailNotificationData data)
            => Execute(() => MainService
                .AddMailNotificationData(LoginKey, data),
                nameof(AddMailNotificationData));

        /// <summary>
        /// メール通知設定を編集する
        /// </summary>
        /// <param name="data">メール通知設定</param>
        public void EditMailNotificationData(MailNotificationData data)
            => Execute(() => MainService
                .EditMailNotificationData(LoginKey, data),
                nameof(EditMailNotificationData));

        /// <summary>
        /// メール通知設定を削除する
        /// </summary>
        /// <param name="data">メール通知設定</param>
        public void DeleteMailNotificationData(MailNotificationData data)
            => Execute(() => MainService
                .DeleteMailNotificationData(LoginKey, data),
                nameof(DeleteMailNotificationData));
        #endregion

        #region 操作マニュアル
        /// <summary>
        /// 操作マニュアルを登録する
        /// </summary>
        public void AddOperationManual(OperationManual item)
            => Execute(() => MainService.AddOperationManual(LoginKey, item),
                nameof(AddOperationManual));

        /// <summary>
        /// 操作マニュアルを削除する
        /// </summary>
        public void DeleteOperationManuals(List<string> itemIds)
            => Execute(() => MainService.DeleteOperationManuals(LoginKey, itemIds),
                nameof(DeleteOperationManuals));

        /// <summary>
        /// 操作マニュアルを取得する
        /// </summary>
        public OperationManual GetOperationManual(string itemId)
            => Execute(
                new WebServiceExecuteArgs("||操作マニュアルを取得||",
                    new { itemId }),
                () => MainService.GetOperationManual(LoginKey, itemId));

        /// <summary>
        /// 設備の操作マニュアル情報を取得する
        /// </summary>
        public List<OperationManualInfo> GetOperationManualInfosByMcId(List<string> mcIds)
            => Execute(
                new WebServiceExecuteArgs("||操作マニュアル情報を取得||",
                    new { mcIds }, mcIds),
                () => MainService.GetOperationManualInfosByMcId(LoginKey, mcIds));
        #endregion

        #region 消耗品
        /// <summary>
        /// 消耗品情報が他で編集されていないか確認する
        /// </summary>
        public CheckExpendablePartsInfoEditedDateResult CheckExpendablePartsInfoEditedDate(
            CheckExpendablePartsInfoEditedDateArgs args)
            => Execute(
                new WebServiceExecuteArgs("||消耗品情報の編集日時確認||",
                    new { args }),
                () => MainService.CheckExpendablePartsInfoEditedDate(LoginKey, args));

        /// <summary>
        /// 消耗品情報を削除する
        /// </summary>
        public DeleteExpendablePartsInfoResult DeleteExpendablePartsInfo(
            DeleteExpendablePartsInfoArgs args)
            => Execute(
                new WebServiceExecuteArgs("||消耗品情報の削除||",
                    new { args }),
                () => MainService.DeleteExpendablePartsInfo(LoginKey, args));

        /// <summary>
        /// 消耗品を入庫または出庫する
        /// </summary>
        public StoreOrRetrieveExpendablePartsResult StoreOrRetrieveExpendableParts(
            StoreOrRetrieveExpendablePartsArgs args)
            => Execute(
                new WebServiceExecuteArgs("||消耗品の入出庫||",
                    new { args }),
                () => MainService.StoreOrRetrieveExpendableParts(LoginKey, args));

        /// <summary>
        /// 消耗品情報を検索する
        /// </summary>
        public List<ExpendablePartsInfo> SearchDwhExpendablePartsInfos(
            ExpendablePartsInfoSearchCondition condition)
            => Execute(
                new WebServiceExecuteArgs("||消耗品情報の検索||",
                    new { condition }),
                () => MainService.SearchDwhExpendablePartsInfos(LoginKey, condition));
        #endregion

        #region 高速サンプリング設定
        /// <summary>
        /// 高速サンプリング設定を検索する
        /// </summary>
        public List<HighSpeedSamplingSetting> SearchHighSpeedSamplingSettings(
            SearchHighSpeedSamplingSettingArgs args)
            => Execute(
                new WebServiceExecuteArgs("||高速サンプリング設定の検索||",
                    new { args }, args.McIds),
                () => MainService.SearchHighSpeedSamplingSettings(LoginKey, args));

        /// <summary>
        /// 高速サンプリング設定を更新する
        /// </summary>
        public void UpdateHighSpeedSamplingSettings(UpdateHighSamplingSettingArgs args)
            => Execute(() => MainService
                .UpdateHighSpeedSamplingSettings(LoginKey, args),
                nameof(UpdateHighSpeedSamplingSettings));

        /// <summary>
        /// 高速サンプリング設定を削除する
        /// </summary>
        public void DeleteHighSpeedSamplingSettings(DeleteHighSpeedSamplingSettingArgs args)
            => Execute(() => MainService
                .DeleteHighSpeedSamplingSettings(LoginKey, args),
                nameof(DeleteHighSpeedSamplingSettings));
        #endregion

        #region ユーザー・サーバー情報
        /// <summary>
        /// 個人情報を取得する
        /// </summary>
        public PersonalInfo GetPersonalInfo()
            => Execute(
                new WebServiceExecuteArgs("||個人情報を取得||",
                    null), () => MainService.GetPersonalInfo(LoginKey));

        /// <summary>
        /// 個人情報リストを取得する
        /// </summary>
        public List<PersonalInfo> GetPersonalInfos()
            => Execute(
                new WebServiceExecuteArgs("||個人情報リストを取得||",
                    null), () => MainService.GetPersonalInfos(LoginKey));

        /// <summary>
        /// 許可されたドメインのリストを取得する
        /// </summary>
        public List<string> GetAuthorizedDomainList()
            => Execute(
                new WebServiceExecuteArgs("||許可ドメインリストを取得||",
                    null), () => MainService.GetAuthorizedDomainList(LoginKey));

        /// <summary>
        /// 無効なアプリメニューIDのうち、指定IDに含まれるものを取得する
        /// </summary>
        /// <param name="menuIds">対象のメニューID</param>
        public List<string> GetDisableAppMenuIds(List<string> menuIds)
            => Execute(
                new WebServiceExecuteArgs("||無効なアプリメニューIDを取得||",
                    null), () => MainService.GetDisableAppMenuIds(LoginKey))
                .Where(menuIds.Contains).ToList();

        /// <summary>
        /// 指定日時以降の掲示板投稿を取得する
        /// </summary>
        public List<BbsPost> GetBbsPostHistories(DateTimeOffset date)
            => Execute(
                new WebServiceExecuteArgs("||掲示板投稿履歴を取得||",
                    new { date }), () => MainService.GetBbsPostHistories(LoginKey, date));

        /// <summary>
        /// ビューアーログイン履歴を取得する
        /// </summary>
        public SearchResult<ViewerLoginSummary> GetViewerLoginHistory(DateTime fromDate, DateTime toDate)
            => Execute(
                new WebServiceExecuteArgs("||ログイン履歴を取得||",
                    new { fromDate, toDate }),
                () => MainService.GetViewerLoginHistory(LoginKey, fromDate, toDate));

        /// <summary>
        /// 日毎のビューアーログイン履歴を取得する
        /// </summary>
        public SearchResult<ViewerLoginSummaryDaily> GetViewerLoginHistoryDailyUtc2(DateTime fromDate, DateTime toDate,
            string timeZoneStr)
            => Execute(
                new WebServiceExecuteArgs("||日毎のログイン履歴を取得||",
                    new { fromDate, toDate, timeZoneStr }),
                () => MainService.GetViewerLoginHistoryDailyUtc2(LoginKey, fromDate, toDate, timeZoneStr));

        /// <summary>
        /// 工具種類リストを取得する
        /// </summary>
        public List<string> GetToolTypeList()
            => Execute(
                new WebServiceExecuteArgs("||工具種類リストを取得||",
                    null), () => MainService.GetToolTypeList(LoginKey));

        /// <summary>
        /// 部品番号リストを取得する
        /// </summary>
        public List<PartsNums> GetPartsNumList2(DateTime beginDate)
            => Execute(
                new WebServiceExecuteArgs("||部品番号リストを取得||",
                    new { beginDate }), () => MainService.GetPartsNumList2(LoginKey, beginDate));

        /// <summary>
        /// フロアプラン情報を取得する
        /// </summary>
        public List<FloorPlanInfo> GetFloorPlanInfos(bool withAccessableUser, List<Ralvero.Common.UI.LatLng> latlngs)
            => Execute(
                new WebServiceExecuteArgs("||フロアプラン情報を取得||",
                    new { withAccessableUser }),
                () => MainService.GetFloorPlanInfos(LoginKey, withAccessableUser, latlngs));
        #endregion

        #region 認証・利用規約
        /// <summary>
        /// このPCの認証情報を取得する
        /// </summary>
        public PcAuthenticationInfo GetPcAuthentication()
            => Execute(
                new WebServiceExecuteArgs("||PC認証情報を取得||",
                    null), () => MainService.GetPcAuthentication(LoginKey));

        /// <summary>
        /// PC認証のトークンを依頼する
        /// </summary>
        public void RequestPcToken(PcAuthenticationRequestInfo info)
            => Execute(() => MainService.RequestPcToken(LoginKey, info),
                nameof(RequestPcToken));

        /// <summary>
        /// PC認証を承認する
        /// </summary>
        /// <param name="encryptedToken">依頼で届いたトークン</param>
        public void ApprovePcAuthentication(string encryptedToken)
            => Execute(() => MainService.ApprovePcAuthentication(LoginKey, encryptedToken),
                nameof(ApprovePcAuthentication));

        /// <summary>
        /// 利用規約に同意する
        /// </summary>
        public void AgreeTerms(TermsAgreementInfo agreementInfo)
            => Execute(() => MainService.AgreeTerms(LoginKey, agreementInfo),
                nameof(AgreeTerms));

        /// <summary>
        /// ソフトの更新が必要か確認する
        /// </summary>
        public GetSoftUpdateNeedResult GetSoftUpdateNeed(GetSoftUpdateNeedArgs args)
            => Execute(
                new WebServiceExecuteArgs("||ソフト更新の確認||",
                    new { args }), () => MainService.GetSoftUpdateNeed(LoginKey, args));
        #endregion

        #region 設備
        /// <summary>
        /// 設備情報リストを取得する
        /// </summary>
        public List<MachineInfoKey> GetMcInfoList()
            => Execute(
                new WebServiceExecuteArgs("||設備情報リストを取得||",
                    null), () => MainService.GetMcInfoList(LoginKey));

        /// <summary>
        /// 設備のロガー設定(ini)を取得する
        /// </summary>
        /// <param name="mcId">設備ID</param>
        public byte[] GetLoggerConfig(string mcId)
            => Execute(
                new WebServiceExecuteArgs("||ロガー設定を取得||",
                    new { mcId }, mcId),
                () => MainService.GetLoggerConfigWithLogin(LoginKey, new GetLoggerConfigArgs() { McId = mcId }));

        /// <summary>
        /// 被削材リストを取得する
        /// </summary>
        public List<WorkMaterial> GetDbWorkMaterials()
            => Execute(
                new WebServiceExecuteArgs("||被削材リストを取得||",
                    null), () => MainService.GetDbWorkMaterials(LoginKey));

        /// <summary>
        /// 被削材分類リストを取得する
        /// </summary>
        public List<WorkMaterialCategory> GetAllWorkCategory()
            => Execute(
                new WebServiceExecuteArgs("||被削材分類リストを取得||",
                    null), () => MainService.GetAllWorkCategory(LoginKey));
        #endregion

        #region 設備
        /// <summary>
        /// 設備情報を取得する
        /// </summary>
        /// <param name="mcId">設備ID</param>
        public MachineInfoKey GetMcInfo(string mcId)
            => Execute(
                new WebServiceExecuteArgs("||設備情報を取得||",
                    new { mcId }, mcId),
                () => MainService.GetMcKeyListWithMcArgs(LoginKey,
                    new GetMcArgs() { McIds = new List<string>() { mcId } }))
            .FirstOrDefault();

        /// <summary>
        /// 自社の設備情報リストを取得する
        /// </summary>
        public List<MachineInfoKey> GetMyCompanyMcInfoList()
            => Execute(
                new WebServiceExecuteArgs("||自社の設備情報リストを取得||",
                    null), () => MainService.GetMyCompanyMcInfoList(LoginKey));

        /// <summary>
        /// 設備情報リストを更新する
        /// </summary>
        public void UpdateMcList(List<MachineInfoKey> mcInfos)
            => Execute(() => MainService.UpdateMcList(LoginKey, mcInfos),
                nameof(UpdateMcList));

        /// <summary>
        /// 溶接機情報を更新する
        /// </summary>
        public void UpdateWelderInfo(MachineInfoKey mcInfo)
            => Execute(() => MainService.UpdateWelderInfos(LoginKey, new List<MachineInfoKey>() { mcInfo }),
                nameof(UpdateWelderInfo));

        /// <summary>
        /// 設備の削除を依頼する
        /// </summary>
        public void SendDeleteRequest(string mcId)
            => Execute(() => MainService.SendDeleteRequest(LoginKey, mcId),
                nameof(SendDeleteRequest));

        /// <summary>
        /// 自社設備のリモートサポートを起動する
        /// </summary>
        public void WakeUpRemoteSupportForMyMc(string mcId)
            => Execute(() => MainService.WakeUpRemoteSupportForMyMc(LoginKey,
                new WakeUpRemoteSupportForMyMcArgs() { McId = mcId }),
                nameof(WakeUpRemoteSupportForMyMc));

        /// <summary>
        /// 設備の状態詳細リストを取得する
        /// </summary>
        public List<McStateDetail> GetMcStateDetailList(List<string> mcIdList)
            => Execute(
                new WebServiceExecuteArgs("||設備の状態詳細を取得||",
                    new { mcIdList }, mcIdList),
                () => MainService.GetMcStateDetailList(LoginKey, mcIdList));

        /// <summary>
        /// 設備の目標稼働率を取得する
        /// </summary>
        public Dictionary<string, double> GetMcTargetOperationRates(List<string> mcIds)
            => Execute(
                new WebServiceExecuteArgs("||目標稼働率を取得||",
                    new { mcIds }, mcIds),
                () => MainService.GetMcTargetOperationRates(LoginKey, mcIds));

        /// <summary>
        /// 設備の目標稼働率を設定する
        /// </summary>
        public void SetMcTargetOperationRate(string mcId, double targetOperationRate)
            => Execute(() => MainService.SetMcTargetOperationRate(LoginKey, mcId, targetOperationRate),
                nameof(SetMcTargetOperationRate));

        /// <summary>
        /// 工具寿命リストを取得する
        /// </summary>
        public List<ToolLife> GetToolLifeList(List<string> mcIds)
            => Execute(
                new WebServiceExecuteArgs("||工具寿命リストを取得||",
                    new { mcIds }, mcIds),
                () => MainService.GetToolLifeList(LoginKey, mcIds));

        /// <summary>
        /// 工具寿命リセットリストを取得する
        /// </summary>
        public List<ToolLifeResetInfo> GetToolLifeResetList(List<string> mcIds)
            => Execute(
                new WebServiceExecuteArgs("||工具寿命リセットリストを取得||",
                    new { mcIds }, mcIds),
                () => MainService.GetToolLifeResetList(LoginKey, mcIds));

        /// <summary>
        /// 消耗品リセット画像を取得する
        /// </summary>
        public GetConsumableResetImageResult GetConsumableResetImage(GetConsumableResetImageArgs args)
            => Execute(
                new WebServiceExecuteArgs("||消耗品リセット画像を取得||",
                    new { args }),
                () => MainService.GetConsumableResetImage(LoginKey, args));
        #endregion

        #region ファイル
        /// <summary>
        /// バックアップデータリストを取得する
        /// </summary>
        public Dictionary<string, List<ServerFileInfo>> GetBackupDataList(List<string> mcIds)
            => Execute(
                new WebServiceExecuteArgs("||バックアップデータリストを取得||",
                    new { mcIds }, mcIds),
                () => MainService.GetBackupDataList(LoginKey, mcIds));

        /// <summary>
        /// バックアップファイルを読み込み、フォルダに保存する
        /// </summary>
        /// <param name="mcId">設備ID</param>
        /// <param name="paths">パスリスト</param>
        /// <param name="dir">保存先フォルダ</param>
        public List<ServerFileInfo> ReadBackupFiles(string mcId, List<string> paths, DirectoryInfo dir)
            => SaveFiles(ReadBackupFiles(mcId, paths), dir.FullName);

        /// <summary>
        /// ファイルを読み込み、フォルダに保存する
        /// </summary>
        /// <param name="paths">サーバー上のパスリスト</param>
        /// <param name="saveDir">保存先フォルダ(サーバー上のパスの位置に保存)</param>
        /// <param name="isRedirect">リダイレクトするか</param>
        /// <returns>ファイル情報(パスの順)</returns>
        public List<ServerFileInfo> ReadFiles(List<string> paths, string saveDir, bool isRedirect)
            => SaveFiles(Execute(
                new WebServiceExecuteArgs("||ファイルの読み込み||",
                    new { paths, isRedirect }),
                () => MainService.ReadFiles(LoginKey, paths, isRedirect)), saveDir);

        /// <summary>
        /// Writes each existing file's bytes below saveDir at its server-relative path and returns
        /// every file's info. It runs after the Execute call has returned, so file-system errors
        /// here are not converted by ThrowException.
        /// </summary>
        static List<ServerFileInfo> SaveFiles(List<ServerFileReadData2> files, string saveDir)
        {
            // Entries whose Info.Exists is false write nothing but are still returned below, so
            // callers can spot missing files by their Exists flag.
            foreach (var f in files.Where(x => x.Info.Exists))
            {
                // For example, a saveDir of C:\out and an Info.Path of a\b.csv give
                // C:\out\a\b.csv.
                var path = Path.Combine(saveDir, f.Info.Path);
                // WriteAllBytes does not create folders, so every missing level of the target
                // folder is created first; an existing folder is left as it is.
                Directory.CreateDirectory(Path.GetDirectoryName(path));
                // A null Data is written as a zero-byte file, so every existing entry still leaves
                // a file on disk; any earlier file at that path is overwritten.
                File.WriteAllBytes(path, f.Data ?? new byte[0]);
            }
            // Returns the info of every entry, missing files included, in the order the server
            // returned them.
            return files.Select(x => x.Info).ToList();
        }

        /// <summary>
        /// フォルダ内のファイル情報を検索する
        /// </summary>
        public List<ServerFileInfo> SearchFileInfos(string path, bool isRedirect = false, bool recursive = false)
            => Execute(
                new WebServiceExecuteArgs("||ファイル情報の検索||",
                    new { path, isRedirect, recursive }),
                () => MainService.SearchFileInfos(LoginKey, path, isRedirect, recursive));

        /// <summary>
        /// 複数フォルダのサブフォルダを取得する
        /// </summary>
        public Dictionary<string, List<string>> GetManyDirectories(List<string> paths, string searchPtn, bool isRedirect)
            => Execute(
                new WebServiceExecuteArgs("||フォルダの取得||",
                    new { paths, searchPtn, isRedirect }),
                () => MainService.GetManyDirectories(LoginKey, paths, searchPtn, isRedirect));

        /// <summary>
        /// 品質データが存在するか確認する
        /// </summary>
        public Dictionary<string, bool> ExistsQualityDatas(List<string> paths)
            => Execute(
                new WebServiceExecuteArgs("||品質データの存在確認||",
                    new { paths }),
                () => MainService.ExistsQualityDatas(LoginKey, paths));

        /// <summary>
        /// 写真ファイルを取得する
        /// </summary>
        public GetPhotoFileResult GetPhotoFile(GetPhotoFileArgs args)
            => Execute(
                new WebServiceExecuteArgs("||写真ファイルを取得||",
                    new { args }),
                () => MainService.GetPhotoFile(LoginKey, args));

        /// <summary>
        /// 画像判定ファイルを取得する
        /// </summary>
        public GetImageJudgeFilesResult GetImageJudgeFiles(GetImageJudgeFilesArgs args)
            => Execute(
                new WebServiceExecuteArgs("||画像判定ファイルを取得||",
                    new { args }),
                () => MainService.GetImageJudgeFiles(LoginKey, args));
        #endregion

        #region 履歴検索
        /// <summary>
        /// 加工終了を検索する
        /// </summary>
        public SearchResult<ProcessEnd> SearchDwhProcessEnd(ProcessEndSearchCondition condition, int limit, int offset = 0)
            => Execute(
                new WebServiceExecuteArgs("||加工終了の検索||",
                    new { condition, limit, offset }),
                () => MainService.SearchDwhProcessEnd2(LoginKey, condition, limit, offset));

        /// <summary>
        /// 指定加工の加工終了を検索する
        /// </summary>
        public List<ProcessEnd> SearchDwhProcessEnd(ProcessEndSearchCondition condition, PipeProcessInfo processInfo)
            => Execute(
                new WebServiceExecuteArgs("||加工終了時間の検索||",
                    new { condition, processInfo }),
                () => MainService.SearchDwhProcessEndTimes(LoginKey, condition, processInfo));

        /// <summary>
        /// 加工リストを検索する
        /// </summary>
        public List<PipeProcessInfo> SearchDwhProcessList(ProcessEndSearchCondition condition)
            => Execute(
                new WebServiceExecuteArgs("||加工リストの検索||",
                    new { condition }),
                () => MainService.SearchDwhProcessList(LoginKey, condition));

        /// <summary>
        /// 加工開始を検索する
        /// </summary>
        public SearchResult<ProcessStart> SearchDwhProcessStart(ProcessStartSearchCondition condition, int limit, int offset)
            => Execute(
                new WebServiceExecuteArgs("||加工開始の検索||",
                    new { condition, limit, offset }),
                () => MainService.SearchDwhProcessStart(LoginKey, condition, limit, offset));

        /// <summary>
        /// 加工中断を検索する
        /// </summary>
        public SearchResult<ProcessPause> SearchDwhProcessPause(ProcessPauseSearchCondition condition, int limit, int offset)
            => Execute(
                new WebServiceExecuteArgs("||加工中断の検索||",
                    new { condition, limit, offset }),
                () => MainService.SearchDwhProcessPause2(LoginKey, condition, limit, offset));

        /// <summary>
        /// 加工記録を検索する
        /// </summary>
        public SearchResult<ProcessRecord> SearchDwhProcessRecord(ProcessRecordSearchCondition condition, int limit, int offset)
            => Execute(
                new WebServiceExecuteArgs("||加工記録の検索||",
                    new { condition, limit, offset }),
                () => MainService.SearchDwhProcessRecord(LoginKey, condition, limit, offset));

        /// <summary>
        /// 集計を検索する
        /// </summary>
        public SearchResult<Aggregate> SearchDwhAggregate(AggregateSearchCondition condition, int limit, int offset)
            => Execute(
                new WebServiceExecuteArgs("||集計の検索||",
                    new { condition, limit, offset }),
                () => MainService.SearchDwhAggregate2(LoginKey, condition, limit, offset));

        /// <summary>
        /// 消耗品交換を検索する
        /// </summary>
        public SearchResult<ConsumableChange> SearchDwhConsumableChange(ConsumableChangeSearchCondition condition, int limit, int offset)
            => Execute(
                new WebServiceExecuteArgs("||消耗品交換の検索||",
                    new { condition, limit, offset }),
                () => MainService.SearchDwhConsumableChange(LoginKey, condition, limit, offset));

        /// <summary>
        /// 最新のホブ切削条件を検索する
        /// </summary>
        public SearchResult<LatestHobCuttingCondition> SearchLatestHobCuttingConditions(HobSearchCondition condition, int limit, int offset)
            => Execute(
                new WebServiceExecuteArgs("||最新のホブ切削条件の検索||",
                    new { condition, limit, offset }),
                () => MainService.SearchLatestHobCuttingConditions(LoginKey, condition, limit, offset));

        /// <summary>
        /// PCの異常終了履歴を検索する
        /// </summary>
        public SearchResult<UnusualPcOff> SearchUnusualPcOffHistory(UnusualPcOffSearchCondition condition)
            => Execute(
                new WebServiceExecuteArgs("||PC異常終了履歴の検索||",
                    new { condition }),
                () => MainService.SearchUnusualPcOffHistory(LoginKey, condition));

        /// <summary>
        /// 加工停止の集計を検索する
        /// </summary>
        public List<AggregateProcessStop> SearchAggregateProcessStop(SearchAggProcessStopArgs args)
            => Execute(
                new WebServiceExecuteArgs("||加工停止集計の検索||",
                    new { args }),
                () => MainService.SearchAggregateProcessStop(LoginKey, args));

        /// <summary>
        /// 加工終了の件数を取得する
        /// </summary>
        public GetProcessEndCountResult GetProcessEndCount(GetProcessEndCountArgs args)
            => Execute(
                new WebServiceExecuteArgs("||加工終了件数の取得||",
                    new { args }),
                () => MainService.GetProcessEndCount(LoginKey, args));
        #endregion
    }
}
