/*
 * Exposes the operations of a remote main service as local methods, each forwarding its call with
 * the stored LoginKey through an Execute overload. Calls with no result pass a lambda and the
 * method name, while calls with a result also build a WebServiceExecuteArgs from a bracketed
 * label, an anonymous object of the inputs and, in many of them, a device id or id list. Those
 * arguments are evaluated before Execute runs, so a null args throws at reads like args.McIds,
 * whereas SearchCraneInspection uses condition?.SelectedMcIdList. WaitMcInitialDateSetting needs
 * the RemoteTaskId that McInitialDateSetting returns, so that call comes first.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.ServiceModel;
using Ralvero.Common.Data;
using Ralvero.Valvario.TORDAVEX.ServiceReference;
using Ralvero.Valvario.TORDAVEX.MainServiceReference;
using GalleVio;
using GalleVio.SqlServerModel;
using Action = Ralvero.Common.Action;
using System.IO;
using GalleVio.AzureDb;
using GalleVio.Mobile;
using GalleVio.ServerConfigs;
using GalleVio.ServiceArgses;
using GalleVio.TransferRobots;
using Ralvero.Common;
using Ralvero.VALVARIO.KMLib.Work;
using Ralvero.Valvario.TORDAVEX.Plugin;

namespace Ralvero.Valvario.TORDAVEX
{
    public partial class WebService : IWebService, IWebServiceCommon, IDisposable
    {
        #region ★★ 以下の部分はそのまま ★★

        #region 【20200201 Webサービスからの戻り値のリスト化に伴うコード修正】
        /// <summary>
        /// 搬送ロボット連携情報を取得します。
        /// </summary>
        /// <param name="args">引数</param>
        public TransferRobotScheduleInfos GetTransferRobotScheduleInfos(
            GetTransferRobotScheduleInfosArgs args)
            => Execute<TransferRobotScheduleInfos>(
                new WebServiceExecuteArgs("||搬送ロボット連携情報の取得||",
                    new { args.TransferRobotId },
                    args.TransferRobotId, "GetTransferRobotScheduleInfos"),
                () => MainService.GetTransferRobotScheduleInfos(
                    LoginKey, args));

        /// <summary>
        /// 搬送ロボットアラーム情報を設定します。
        /// </summary>
        /// <param name="args">引数</param>
        public void SetTransferRobotAlarmInfo(
            SetTransferRobotAlarmInfoArgs args)
            => Execute(() => MainService.SetTransferRobotAlarmInfo(
                LoginKey, args), nameof(SetTransferRobotAlarmInfo));

        #region センシングツール設定
        /// <summary>
        /// センシングツール設定を探す
        /// </summary>
        /// <param name="args">引数</param>
        public List<SensingToolSetting> SearchSensingToolSettings(
            SearchSensingToolSettingArgs args)
            => Execute<List<SensingToolSetting>>(
                new WebServiceExecuteArgs("||センシングツール設定検索||",
                new { args }, "",
                    nameof(SearchSensingToolSettings)),
                () => MainService
                    .SearchSensingToolSettings(LoginKey, args));

        /// <summary>
        /// センシングツール設定更新
        /// </summary>
        /// <param name="args">引数</param>
        public void UpdateSensingToolSettings(
            UpdateSensingToolSettingArgs args)
            => Execute(() => MainService
                .UpdateSensingToolSettings(LoginKey, args),
                nameof(UpdateSensingToolSettings));

        /// <summary>
        /// センシングツール設定削除
        /// </summary>
        /// <param name="args">引数</param>
        public void DeleteSensingToolSettings(
            DeleteSensingToolSettingArgs args)
            => Execute(() => MainService
                .DeleteSensingToolSettings(LoginKey, args),
                nameof(DeleteSensingToolSettings));
        #endregion


        #region クレーン点検
        /// <summary>
        /// クレーン点検を登録する
        /// </summary>
        /// <param name="item">クレーン点検</param>
        public void AddCraneInspection(CraneInspection item)
            => Execute(() => MainService
                .AddCraneInspection(LoginKey, item),
                nameof(AddCraneInspection));

        /// <summary>
        /// 最後のクレーン点検を取得
        /// </summary>
        /// <param name="mcId">設備ID</param>
        /// <returns>最後のクレーン点検</returns>
        public CraneInspection GetLastCraneInspection(string mcId)
            => Execute<CraneInspection>(
                new WebServiceExecuteArgs("||最後のクレーン点検を取得||",
                new { mcId }, mcId,
                    nameof(GetLastCraneInspection)),
                () => MainService.GetLastCraneInspection(LoginKey, mcId));

        /// <summary>
        /// クレーン点検を更新する
        /// </summary>
        /// <param name="item">クレーン点検</param>
        public void UpdateCraneInspection(CraneInspection item)
            => Execute(() => MainService
                .UpdateCraneInspection(LoginKey, item),
                nameof(UpdateCraneInspection));

        /// <summary>
        /// メールをクレーン点検者に送信
        /// </summary>
        /// <param name="inspectionIds">クレーン点検IDリスト</param>
        public void SendCraneInspectionMail(List<string> inspectionIds)
            => Execute(() => MainService
                .SendCraneInspectionMail(LoginKey, inspectionIds),
                nameof(SendCraneInspectionMail));

        /// <summary>
        /// クレーン点検を検索する
        /// </summary>
        /// <param name="condition">検索条件</param>
        /// <param name="limit">指定件数</param>
        /// <param name="offset">開始位置</param>
        /// <returns>クレーン点検リスト</returns>
        public SearchResult<CraneInspection> SearchCraneInspection(
            CraneInspectionSearchCondition condition, int limit, int offset)
            => Execute<SearchResult<CraneInspection>>(
                new WebServiceExecuteArgs("||クレーン点検検索||",
                new
                {
                    condition,
                    limit,
                    offset
                }, condition?.SelectedMcIdList,
                    nameof(SearchCraneInspection)),
                () => MainService
                .SearchCraneInspection(LoginKey, condition, limit, offset));
        #endregion


        #region サーバー設定
        /// <summary>
        /// AI自動再作成条件を取得する
        /// </summary>
        public AiAutoRecreateConfig GetAiAutoRecreateConfig()
            => Execute(
                new WebServiceExecuteArgs("||AI自動再作成条件を取得||",
                    null), () => MainService
                    .GetAiAutoRecreateConfig(LoginKey));

        /// <summary>
        /// AI自動再作成条件を設定する
        /// </summary>
        /// <param name="config">AI自動再作成条件</param>
        public void SetAiAutoRecreateConfig(AiAutoRecreateConfig config)
            => Execute(() => MainService
                .SetAiAutoRecreateConfig(LoginKey, config),
                nameof(SetAiAutoRecreateConfig));

        /// <summary>
        /// AI異常度推移条件を取得する
        /// </summary>
        public AiAbnormalityTrendConfig GetAiAbnormalityTrendConfig()
            => Execute(
                new WebServiceExecuteArgs("||AI異常度推移条件を取得||",
                    null), () => MainService
                    .GetAiAbnormalityTrendConfig(LoginKey));
        #endregion


        #region メール設定
        /// <summary>
        /// メールグループ情報リストを取得する
        /// </summary>
        public List<MailGroupInfo> GetMailGroupInfos()
            => Execute(
                new WebServiceExecuteArgs("||メールグループ情報リストを取得||",
                    null), () => MainService
                    .GetMailGroupInfos(LoginKey));

        /// <summary>
        /// メールグループ編集リクエスト情報を取得する
        /// </summary>
        /// <param name="token">トークン</param>
        public MailGroupEditRequest GetMailGroupEditRequest(string token)
            => Execute(
                new WebServiceExecuteArgs("||メールグループ編集リクエスト情報を取得||",
                    new { token }),
                () => MainService.GetMailGroupEditRequest(LoginKey, token));

        /// <summary>
        /// メールグループ編集リクエストが最新かチェックする
        /// </summary>
        public CheckMailGroupEditRequestSrcStatusResult CheckMailGroupEditRequestSrcStatus(string requestId)
            => Execute(
                new WebServiceExecuteArgs("||メールグループ編集リクエストが最新かチェック||",
                    new { requestId }),
                () => MainService.CheckMailGroupEditRequestSrcStatus(LoginKey, requestId));

        /// <summary>
        /// メールグループ編集リクエストを承認する
        /// </summary>
        public void ApproveMailGroupEditRequest(string requestId)
            => Execute(() => MainService
                .ApproveMailGroupEditRequest(LoginKey, requestId),
                nameof(ApproveMailGroupEditRequest));



        /// <summary>
        /// メールグループ情報を登録する
        /// </summary>
        /// <param name="groupInfo">メールグループ情報</param>
        public void AddMailGroupInfo(MailGroupInfo groupInfo)
            => Execute(() => MainService
                .AddMailGroupInfo(LoginKey, groupInfo),
                nameof(AddMailGroupInfo));

        /// <summary>
        /// メールグループ情報を編集または削除する
        /// </summary>
        /// <param name="request">メールグループ編集リクエスト</param>
        public void EditOrDeleteMailGroupInfo(MailGroupEditRequest request)
            => Execute(() => MainService
                .EditOrDeleteMailGroupInfo(LoginKey, request),
                nameof(EditOrDeleteMailGroupInfo));
        #endregion


        #region 工具摩耗設定

        /// <summary>
        /// 工具摩耗設定を取得する
        /// </summary>
        /// <param name="args">引数</param>
        public List<ToolWearConfig> GetToolWearConfigs(
            GetToolWearConfigArgs args)
            => Execute<List<ToolWearConfig>>(
                new WebServiceExecuteArgs("||工具摩耗設定の取得||",
                    new { args },
                    args.McIds, nameof(GetToolWearConfigs)),
                () => MainService.GetToolWearConfigs(LoginKey, args));

        /// <summary>
        /// 工具摩耗設定を更新する
        /// </summary>
        /// <param name="args">引数</param>
        public void UpdateToolWearConfigs(UpdateToolWearConfigArgs args)
            => Execute(() => MainService
                .UpdateToolWearConfigs(LoginKey, args),
                    nameof(UpdateToolWearConfigs));

        /// <summary>
        /// 工具摩耗設定を削除する
        /// </summary>
        /// <param name="args">引数</param>
        public void DeleteToolWearConfigs(DeleteToolWearConfigArgs args)
            => Execute(() => MainService
                .DeleteToolWearConfigs(LoginKey, args),
                    nameof(DeleteToolWearConfigs));
        #endregion


        #region 切屑分断異常検知設定
        /// <summary>
        /// 切屑分断異常検知設定を検索する
        /// </summary>
        /// <param name="args">引数 検索用</param>
        public List<AbnormalChipFragPrgInfo>
            SearchAbnormalChipFragPrgInfoDbs(SearchAbnormalChipFragArgs args)
            => Execute(
                new WebServiceExecuteArgs("||切屑分断異常検知設定の検索||",
                    new { args.McIds },
                    args.McIds), () => MainService
                .SearchAbnormalChipFragPrgInfoDbs(LoginKey, args));

        /// <summary>
        /// 切屑分断異常検知設定を更新する
        /// </summary>
        /// <param name="args">引数 更新用</param>
        public void UpdateAbnormalChipFragPrgInfoDbs(
            UpdateAbnormalChipFragArgs args)
            => Execute(() => MainService
                .UpdateAbnormalChipFragPrgInfoDbs(LoginKey, args),
                nameof(UpdateAbnormalChipFragPrgInfoDbs));

        /// <summary>
        /// 切屑分断異常検知設定を削除する
        /// </summary>
        /// <param name="args">引数 削除用</param>
        public void DeleteAbnormalChipFragPrgInfoDbs(
            DeleteAbnormalChipFragArgs args)
            => Execute(() => MainService
                .DeleteAbnormalChipFragPrgInfoDbs(LoginKey, args),
                nameof(DeleteAbnormalChipFragPrgInfoDbs));
        #endregion


        #region 切屑検知設定
        /// <summary>
        /// 切屑検知設定を取得する
        /// </summary>
        /// <param name="args">引数</param>
        public List<GalleVio.SqlServerModel.ChipDetectionConfig> GetChipDetectionConfigs(
            GetChipDetectionConfigArgs args)
            => Execute<List<GalleVio.SqlServerModel.ChipDetectionConfig>>(
                new WebServiceExecuteArgs("||切屑検知設定の取得||",
                    new { args },
                    args.McIds, nameof(GetChipDetectionConfigs)),
                () => MainService.GetChipDetectionConfigs(LoginKey, args));

        /// <summary>
        /// 切屑検知設定を更新する
        /// </summary>
        /// <param name="args">引数</param>
        public void UpdateChipDetectionConfigs(UpdateChipDetectionConfigArgs args)
            => Execute(() => MainService
                .UpdateChipDetectionConfigs(LoginKey, args),
                    nameof(UpdateChipDetectionConfigs));

        /// <summary>
        /// 切屑検知設定を削除する
        /// </summary>
        /// <param name="args">引数</param>
        public void DeleteChipDetectionConfigs(DeleteChipDetectionConfigArgs args)
            => Execute(() => MainService
                .DeleteChipDetectionConfigs(LoginKey, args),
                    nameof(DeleteChipDetectionConfigs));
        #endregion


        #region 画像異常検知AI設定
        /// <summary>
        /// 画像異常検知AI設定を取得する
        /// </summary>
        /// <param name="args">引数</param>
        public List<GalleVio.SqlServerModel.ImageAiAlarmConfig> GetImageAiAlarmConfigs(
            GetImageAiAlarmConfigArgs args)
            => Execute<List<GalleVio.SqlServerModel.ImageAiAlarmConfig>>(
                new WebServiceExecuteArgs("||画像異常検知AI設定の取得||",
                    new { args },
                    args.McIds, nameof(GetImageAiAlarmConfigs)),
                () => MainService.GetImageAiAlarmConfigs(LoginKey, args));

        /// <summary>
        /// 画像異常検知AI設定を更新する
        /// </summary>
        /// <param name="args">引数</param>
        public void UpdateImageAiAlarmConfigs(UpdateImageAiAlarmConfigArgs args)
            => Execute(() => MainService
                .UpdateImageAiAlarmConfigs(LoginKey, args),
                    nameof(UpdateImageAiAlarmConfigs));

        /// <summary>
        /// 画像異常検知AI設定を削除する
        /// </summary>
        /// <param name="args">引数</param>
        public void DeleteImageAiAlarmConfigs(DeleteImageAiAlarmConfigArgs args)
            => Execute(() => MainService
                .DeleteImageAiAlarmConfigs(LoginKey, args),
                    nameof(DeleteImageAiAlarmConfigs));

        /// <summary>
        /// 画像異常検知AIの学習を開始する
        /// </summary>
        /// <param name="id">画像異常検知AI学習履歴ID</param>
        public void StartImageAiLearning(string id)
            => Execute(() => MainService.StartImageAiLearning(LoginKey,
                new StartImageAiLearningArgs()
                { Id = id }), nameof(StartImageAiLearning));

        /// <summary>
        /// 画像異常検知AIの学習をキャンセルする
        /// </summary>
        /// <param name="id">画像異常検知AI学習履歴ID</param>
        public void CancelImageAiLearning(string id)
            => Execute(() => MainService.CancelImageAiLearning(LoginKey, id),
                nameof(CancelImageAiLearning));

        /// <summary>
        /// 画像異常検知AI結果を取得する
        /// </summary>
        /// <param name="configId">画像異常検知AI設定ID</param>
        public ImageAiAlarmResult GetImageAiAlarmResult(string configId)
            => Execute(
                new WebServiceExecuteArgs("||画像異常検知AI結果の取得||",
                    new { configId }),
                () => MainService.GetImageAiAlarmResults(LoginKey,
                    new GetImageAiAlarmResultsArgs()
                    { ConfigIds = new List<string>() { configId } }))
            .FirstOrDefault();

        /// <summary>
        /// 画像異常検知AI結果の要素データを取得する
        /// </summary>
        /// <param name="configId">画像異常検知AI設定ID</param>
        public List<ImageAiAlarmResultItemData> GetImageAiAlarmResultItemData(string configId)
            => Execute(
                new WebServiceExecuteArgs("||画像異常検知AI結果の要素データの取得||",
                    new { configId }) { Log = configId }, () => MainService.GetImageAiAlarmResultItemData(LoginKey,
                    new GetImageAiAlarmResultItemDataArgs()
                    { ConfigId = configId }));

        /// <summary>
        /// 画像異常検知AIの推論
        /// </summary>
        /// <param name="imageFile">画像ファイル</param>
        /// <param name="configId">画像異常検知AI設定ID</param>
        public InferImageAiAlarmResult InferImageAiAlarm(
            FileInfo imageFile, string configId)
        {
            // The request is built before Execute is entered, so reading the image file happens
            // outside whatever handling Execute gives the remote call; a failure while reading
            // surfaces directly to the caller.
            var args = new InferImageAiAlarmArgs();
            // The whole image is loaded into one byte array held inside args, so memory use and
            // the size of the request sent to the remote InferImageAiAlarm call grow with the
            // file.
            args.ImageBytes = imageFile.ReadAllBytes();
            // The same ConfigId is reused below both as the only logged parameter and as the Log
            // value of the execute arguments.
            args.ConfigId = configId;

            // Only ConfigId goes into the anonymous parameter object and the Log property, so the
            // image bytes are kept out of the WebServiceExecuteArgs; the lambda captures args and
            // sends the full request, bytes included, when Execute invokes it, and its result is
            // returned unchanged.
            return Execute(
                new WebServiceExecuteArgs("||画像異常検知AIの推論||",
                    new { args.ConfigId })
                { Log = args.ConfigId },
                () => MainService.InferImageAiAlarm(LoginKey, args));
        }
        #endregion

        #region アプリインストール
        /// <summary>
        /// デバイスインストールアプリ一覧を更新する
        /// </summary>
        /// <param name="args">引数</param>
        public void UpdateDeviceInstallAppList(
            UpdateDeviceInstallAppListArgs args)
            => Execute(() => MainService
                .UpdateDeviceInstallAppList(LoginKey, args),
                nameof(UpdateDeviceInstallAppList));

        /// <summary>
        /// デバイスインストールアプリ一覧を取得する
        /// </summary>
        /// <param name="args">引数</param>
        public List<EdgeDeviceInstalledApp> SearchDeviceInstallAppList(
            SearchDeviceInstallAppListArgs args)
            => Execute<List<EdgeDeviceInstalledApp>>(
                new WebServiceExecuteArgs("||デバイスインストールアプリ一覧の取得||",
                    new { args },
                    args.McId, nameof(SearchDeviceInstallAppList)),
                () => MainService.SearchDeviceInstallAppList(LoginKey, args));
        #endregion

        #region 設備初回日時設定
        /// <summary>
        /// 設備初回日時設定
        /// </summary>
        /// <param name="args">引数</param>
        /// <returns>リモートタスクID</returns>
        public RemoteTaskId McInitialDateSetting(McInitialDateSettingArgs args)
            => Execute<RemoteTaskId>(
                new WebServiceExecuteArgs("||設備初回日時設定||",
                    new { args },
                    args.McIdList, nameof(McInitialDateSetting)),
                () => MainService.McInitialDateSetting(LoginKey, args));

        /// <summary>
        /// 設備初回日時設定を待機する
        /// </summary>
        /// <param name="id">リモートタスクID</param>
        public void WaitMcInitialDateSetting(RemoteTaskId id)
            => WaitRemoteTask(nameof(WaitMcInitialDateSetting),
                id, 5.Sec(),
            MainService.GetTaskStateForMcInitialDateSetting);
        #endregion
        #endregion
        #endregion ★★ ここまで ★★


        #region 改ざん検知
        /// <summary>
        /// サーバーに改ざん検知が通知されたことを知らせる
        /// </summary>
        /// <param name="args">改ざん検知引数</param>
        public void NotifyTamperingDetected(NotifyTamperingDetectedArgs args)
            => Execute(() => MainService
                .NotifyTamperingDetected(LoginKey, args),
                nameof(NotifyTamperingDetected));
        #endregion

        #region ツール交換

        /// <summary>
        /// SentryBoxの送信用工具交換設定
        /// </summary>
        public void SendToolChangeConfig(SendToolChangeConfigArgs args)
            => Execute(() => MainService
                .SendToolChangeConfig(LoginKey, args),
                nameof(SendToolChangeConfig));

        /// <summary>
        /// 指定データベースファイルにて、工具交換設定ベースの工具交換設定情報を返す
        /// </summary>
        public LoggerToolConfigChangeInfo SearchToolConfigChangeInfo(SearchToolConfigChangeInfoArgs args)
            => Execute(
                new WebServiceExecuteArgs("||工具交換設定の検索||",
                    new { args.TargetMcId },
                    args.TargetMcId),
                () => MainService.SearchToolConfigChangeInfo(LoginKey, args));

        /// <summary>
        /// 工具交換情報の削除
        /// </summary>
        public void DeleteToolConfigChangeInfo(DeleteToolConfigChangeInfoArgs args)
            => Execute(() => MainService
                .DeleteToolConfigChangeInfo(LoginKey, args),
                nameof(DeleteToolConfigChangeInfo));
        #endregion

        #region 稼働映像管理

        /// <summary>
        /// 指定設備のトレンド情報を列挙する
        /// </summary>
        public List<CutResultTrendInfo> GetCutResultTrendInfos(string loginKey, GetCutResultTrendInfosArgs args)
                => Execute<List<CutResultTrendInfo>>(
                    new WebServiceExecuteArgs("||指定設備のトレンド情報列挙||",
        new { args },
                        args.McId, nameof(GetCutResultTrendInfos)),
                    () => MainService.GetCutResultTrendInfos(loginKey, args));
        #endregion

        #region 設備廃棄

        /// <summary>
        /// 設備を廃棄状態にするかしないかを設定する
        /// </summary>
        /// <param name="args">引数</param>
        public void SetDeviceDisposal(SetDeviceDisposalArgs args)
            => Execute(() => MainService.SetDeviceDisposal(LoginKey, args),
                nameof(SetDeviceDisposal));
        #endregion

        #region 通知設定

        /// <summary>
        /// 通知設定を列挙する
        /// </summary>
        /// <param name="args">引数</param>
        public List<NotificationSetting> GetNotificationSettings(
            GetNotificationSettingsArgs args)
            => Execute<List<NotificationSetting>>(
                    new WebServiceExecuteArgs("||通知設定を列挙||",
        new { args },
                        args.McIds, nameof(GetNotificationSettings)),
                    () => MainService.GetNotificationSettings(LoginKey, args));

        /// <summary>
        /// 通知設定を設定する
        /// </summary>
        /// <param name="args">引数</param>
        public void SetNotificationUse(SetNotificationUseArgs args)
            => Execute(() => MainService.SetNotificationUse(LoginKey, args),
                nameof(SetNotificationUse));
        #endregion

        #region ログ

        /// <summary>
        /// 検証結果を取得する
        /// </summary>
        /// <param name="args">検証引数</param>
        /// <returns>検証結果</returns>
        public VerifyLoggerResult VerifyLogger(VerifyLoggerArgs args)
            => Execute<VerifyLoggerResult>(
                new WebServiceExecuteArgs("||Logger検証||",
                    new { args },
                    args.McId, nameof(VerifyLogger)),
                () => MainService.VerifyLogger(LoginKey, args));


        /// <summary>
        /// ログを取得する
        /// </summary>
        /// <param name="mcId">設備ID</param>
        /// <param name="paths">パスリスト</param>
        /// <returns>ファイル読み込み情報</returns>
        public List<ServerFileReadData2> ReadBackupFiles(string mcId, List<string> paths)
            => Execute<List<ServerFileReadData2>>(
                new WebServiceExecuteArgs("||バックアップファイルの読み込み||",
                    new { mcId, paths },
                    mcId, nameof(ReadBackupFiles)),
                () => MainService.ReadBackupFiles(LoginKey, mcId, paths));
        #endregion

        #region 加工補足ファイル自動削除
        /// <summary>
        /// 加工補足ファイル自動削除を登録する
        /// </summary>
        /// <param name="mcId">設備ID</param>
        public void RegisterProcessSupplementFileAutoDelete(string mcId)
            => Execute(
                () => MainService.RegisterProcessSupplementFileAutoDelete(LoginKey, mcId),
                nameof(RegisterProcessSupplementFileAutoDelete));
        #endregion
    }
}
