using System.Collections.Generic;
using GalleVio.LoadViews;
using GalleVio.ServiceArgses;
using Ralvero.VALVARIO.KMLib.ToolConsultings;

namespace Ralvero.Valvario.TORDAVEX
{
    public partial class WebService
    {
        #region 負荷状況
        /// <summary>
        /// 負荷状況(稼働)データを取得する
        /// </summary>
        public LoadViewData GetLoadViewData(LoadViewsArgs args)
            => Execute(
                new WebServiceExecuteArgs("||負荷状況データの取得||",
                    new { args }),
                () => MainService.GetLoadViewData(LoginKey, args));
        #endregion

        #region 設備のピン
        /// <summary>
        /// 設備のピンの位置を登録する (緯度・経度が NaN なら削除)
        /// </summary>
        public bool UpdatePinLocation(string mcId, double longitude, double latitude)
            => Execute(
                new WebServiceExecuteArgs("||設備ピンの登録||", new { mcId, longitude, latitude }),
                () => MainService.UpdatePinLocation(LoginKey, mcId, longitude, latitude));

        /// <summary>
        /// 設備のピンを取得する (ピンの無い設備は含まない)
        /// </summary>
        public List<GalleVio.Mobile.PinState> GetPinLocationByMcId(List<string> mcIds)
            => Execute(
                new WebServiceExecuteArgs("||設備ピンの取得||", new { mcIds }),
                () => MainService.GetPinLocationByMcId(LoginKey, mcIds));
        #endregion

        #region 工具相談
        /// <summary>
        /// 工具相談を登録・更新する
        /// </summary>
        public UpdateToolConsultingInfoResult UpdateToolConsultingInfo(UpdateToolConsultingInfoArgs args)
            => Execute(
                new WebServiceExecuteArgs("||工具相談の更新||",
                    new { args.Info?.Id }),
                () => MainService.UpdateToolConsultingInfo(LoginKey, args));

        /// <summary>
        /// 自分が依頼者または工具メーカーの工具相談を取得する
        /// </summary>
        public List<ToolConsultingInfo> GetToolConsultingInfos()
            => Execute(
                new WebServiceExecuteArgs("||工具相談の一覧||", null),
                () => MainService.GetToolConsultingInfos(LoginKey));

        /// <summary>
        /// 工具相談を取得する
        /// </summary>
        public ToolConsultingInfo GetToolConsultingInfo(string id)
            => Execute(
                new WebServiceExecuteArgs("||工具相談の取得||", new { id }),
                () => MainService.GetToolConsultingInfo(LoginKey, id));

        /// <summary>
        /// 工具相談を削除する
        /// </summary>
        public void DeleteToolConsultingInfo(string id)
            => Execute(() => MainService.DeleteToolConsultingInfo(LoginKey, id),
                nameof(DeleteToolConsultingInfo));

        /// <summary>
        /// 工具相談に応じる工具メーカーを取得する
        /// </summary>
        public GetToolConsultingMakersResult GetToolConsultingMakers()
            => Execute(
                new WebServiceExecuteArgs("||工具メーカーの取得||", null),
                () => MainService.GetToolConsultingMakers(LoginKey));

        /// <summary>
        /// 工具相談を承認する (メールで届いたトークン)
        /// </summary>
        public void ApproveToolConsultingInfo(string token)
            => Execute(() => MainService.ApproveToolConsultingInfo(LoginKey, token),
                nameof(ApproveToolConsultingInfo));

        /// <summary>
        /// 工具相談にファイルを添付する
        /// </summary>
        public void AddToolConsultingFile(AddToolConsultingFileArgs args)
            => Execute(() => MainService.AddToolConsultingFile(LoginKey, args),
                nameof(AddToolConsultingFile));

        /// <summary>
        /// 工具相談の添付ファイルを削除する
        /// </summary>
        public void RemoveToolConsultingFile(RemoveToolConsultingFileArgs args)
            => Execute(() => MainService.RemoveToolConsultingFile(LoginKey, args),
                nameof(RemoveToolConsultingFile));

        /// <summary>
        /// 工具相談の添付ファイルを取得する
        /// </summary>
        public byte[] GetToolConsultingFile(GetToolConsultingFileArgs args)
            => Execute(
                new WebServiceExecuteArgs("||添付ファイルの取得||", new { args.InfoId, args.FileId }),
                () => MainService.GetToolConsultingFile(LoginKey, args));
        #endregion
    }
}
