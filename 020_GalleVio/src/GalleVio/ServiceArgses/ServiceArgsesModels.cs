/*
 * Argument and result data contracts for server operations on machines: process-model search,
 * photo and image-judge files, process-stop aggregation, consumable stock and records, high-speed
 * sampling settings, consumable reset images and process-end counts. Results of the consumable
 * operations carry an Err enum whose 0 value is None, so an Err never set reads as no failure
 * reason. Several of these results also carry IsOk and a LatestInfo record.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace GalleVio.ServiceArgses
{
    /// <summary>設備の加工モデルの検索</summary>
    [DataContract]
    public class SearchMcProcessModelInfoArgs
    {
        [DataMember] public List<string> McIds { get; set; } = new List<string>();
        [DataMember] public string PartsNum { get; set; } = "";
        [DataMember] public string ProcessName { get; set; } = "";
        [DataMember] public string MainPrgNo { get; set; } = "";
        /// <summary>
        /// An int with no initializer, so an unset value is 0.
        /// </summary>
        [DataMember] public int ExecOrder { get; set; }
    }

    /// <summary>写真ファイルの取得</summary>
    [DataContract]
    public class GetPhotoFileArgs
    {
        [DataMember] public string McId { get; set; } = "";
        [DataMember] public string PhotoId { get; set; } = "";
        [DataMember] public bool IsDriveRecorder { get; set; }
    }

    /// <summary>写真ファイル</summary>
    [DataContract]
    public class GetPhotoFileResult
    {
        [DataMember] public string FileName { get; set; } = "";
        [DataMember] public byte[] Bytes { get; set; }
        /// <summary>
        /// Exist and Bytes are separate members, so check Exist before reading Bytes; a new result
        /// has Exist false and Bytes null.
        /// </summary>
        [DataMember] public bool Exist { get; set; }
    }

    /// <summary>加工停止集計の検索</summary>
    [DataContract]
    public class SearchAggProcessStopArgs
    {
        [DataMember] public List<string> McIds { get; set; } = new List<string>();
        /// <summary>
        /// Neither bound has an initializer, so both default to DateTime.MinValue when unset.
        /// </summary>
        [DataMember] public DateTime SearchStart { get; set; }
        [DataMember] public DateTime SearchEnd { get; set; }
    }

    /// <summary>消耗品の入出庫</summary>
    [DataContract]
    public class StoreOrRetrieveExpendablePartsArgs
    {
        [DataMember] public string ExpendableId { get; set; } = "";
        /// <summary>
        /// A single Count, with IsStoring choosing between storing (true) and retrieving (false).
        /// </summary>
        [DataMember] public int Count { get; set; }
        [DataMember] public bool IsStoring { get; set; }
    }

    /// <summary>消耗品の入出庫の結果</summary>
    [DataContract]
    public class StoreOrRetrieveExpendablePartsResult
    {
        /// <summary>
        /// Defaults to None (0) when unset.
        /// </summary>
        [DataMember] public StoreOrRetrieveExpendablePartsErr Err { get; set; }
        /// <summary>
        /// Fully qualified type from GalleVio.AzureDb; null unless set.
        /// </summary>
        [DataMember] public GalleVio.AzureDb.ExpendablePartsInfo LatestInfo { get; set; }
    }

    /// <summary>消耗品情報の更新</summary>
    [DataContract]
    public class UpdateExpendablePartsInfoArgs
    {
        [DataMember] public bool IsNewInfo { get; set; }
        [DataMember] public GalleVio.AzureDb.ExpendablePartsInfo Info { get; set; }
        /// <summary>
        /// Null unless set, like the other byte arrays here.
        /// </summary>
        [DataMember] public byte[] SpecPdfFileBytes { get; set; }
    }

    /// <summary>消耗品情報の更新の結果</summary>
    [DataContract]
    public class UpdateExpendablePartsInfoResult
    {
        /// <summary>
        /// IsOk defaults to false, so a result has to set it explicitly to report success, with Err
        /// holding the failure reason otherwise.
        /// </summary>
        [DataMember] public bool IsOk { get; set; }
        [DataMember] public UpdateExpendablePartsInfoErr Err { get; set; }
        [DataMember] public GalleVio.AzureDb.ExpendablePartsInfo LatestInfo { get; set; }
    }

    /// <summary>消耗品情報の編集日時確認</summary>
    [DataContract]
    public class CheckExpendablePartsInfoEditedDateArgs
    {
        [DataMember] public string ExpendableId { get; set; } = "";
        /// <summary>
        /// The last-edited date the client holds, sent for the check.
        /// </summary>
        [DataMember] public DateTime CurrentLastEditedDate { get; set; }
    }

    /// <summary>消耗品情報の編集日時確認の結果</summary>
    [DataContract]
    public class CheckExpendablePartsInfoEditedDateResult
    {
        [DataMember] public bool IsOk { get; set; }
        /// <summary>
        /// Unlike the other Err enums here, this one is documented as the check result, and it
        /// includes Differences alongside the failure values.
        /// </summary>
        [DataMember] public CheckExpendablePartsInfoEditedDateErr Err { get; set; }
        [DataMember] public GalleVio.AzureDb.ExpendablePartsInfo LatestInfo { get; set; }
    }

    /// <summary>消耗品情報の削除</summary>
    [DataContract]
    public class DeleteExpendablePartsInfoArgs
    {
        /// <summary>
        /// Id of the consumable record to delete; PartsNotFound is one of the reported outcomes.
        /// </summary>
        [DataMember] public string ExpendableId { get; set; } = "";
    }

    /// <summary>消耗品情報の削除の結果</summary>
    [DataContract]
    public class DeleteExpendablePartsInfoResult
    {
        [DataMember] public DeleteExpendablePartsInfoErr Err { get; set; }
    }

    /// <summary>高速サンプリング設定の更新</summary>
    [DataContract]
    public class UpdateHighSamplingSettingArgs
    {
        /// <summary>
        /// Sends full setting objects for the update, not just their ids.
        /// </summary>
        [DataMember] public List<GalleVio.SqlServerModel.HighSpeedSamplingSetting> HighSpeedSamplingSettings { get; set; } = new List<GalleVio.SqlServerModel.HighSpeedSamplingSetting>();
    }

    /// <summary>高速サンプリング設定の削除</summary>
    [DataContract]
    public class DeleteHighSpeedSamplingSettingArgs
    {
        /// <summary>
        /// Deletion goes by setting id only.
        /// </summary>
        [DataMember] public List<string> SettingIds { get; set; } = new List<string>();
    }

    /// <summary>消耗品リセット画像の取得</summary>
    [DataContract]
    public class GetConsumableResetImageArgs
    {
        [DataMember] public string McId { get; set; } = "";
        [DataMember] public string ResetLogId { get; set; } = "";
    }

    /// <summary>消耗品リセット画像</summary>
    [DataContract]
    public class GetConsumableResetImageResult
    {
        /// <summary>画像があるか</summary>
        [DataMember] public bool Exist { get; set; }
        /// <summary>
        /// Read only when Exist is true; otherwise it may be null.
        /// </summary>
        [DataMember] public byte[] Bytes { get; set; }
    }

    /// <summary>機械ごとの加工終了回数の取得(期間はBeginDate以上EndDate未満)</summary>
    [DataContract]
    public class GetProcessEndCountArgs
    {
        /// <summary>
        /// The range is half-open, so in consecutive periods where one EndDate is the next
        /// BeginDate, each process end is counted once.
        /// </summary>
        [DataMember] public List<string> McIds { get; set; } = new List<string>();
        [DataMember] public DateTime BeginDate { get; set; }
        [DataMember] public DateTime EndDate { get; set; }
    }

    /// <summary>機械ごとの加工終了回数</summary>
    [DataContract]
    public class GetProcessEndCountResult
    {
        [DataMember] public List<GetProcessEndCountResultItem> Items { get; set; } = new List<GetProcessEndCountResultItem>();
    }

    /// <summary>
    /// Pairs one machine id with its count; the list is a plain List, so duplicate ids are not
    /// prevented.
    /// </summary>
    [DataContract]
    public class GetProcessEndCountResultItem
    {
        [DataMember] public string McId { get; set; } = "";
        [DataMember] public int Count { get; set; }
    }

    /// <summary>画像判定ファイルの取得</summary>
    [DataContract]
    public class GetImageJudgeFilesArgs
    {
        /// <summary>
        /// The same McId/PhotoId pair as GetPhotoFileArgs, without the drive-recorder flag.
        /// </summary>
        [DataMember] public string McId { get; set; } = "";
        [DataMember] public string PhotoId { get; set; } = "";
    }

    /// <summary>画像判定ファイル</summary>
    [DataContract]
    public class GetImageJudgeFilesResult
    {
        /// <summary>
        /// Several files can come back for one photo, each with its own name and bytes.
        /// </summary>
        [DataMember] public List<GetImageJudgeFilesResultItem> Items { get; set; } = new List<GetImageJudgeFilesResultItem>();
    }

    /// <summary>画像判定ファイルの1つ</summary>
    [DataContract]
    public class GetImageJudgeFilesResultItem
    {
        [DataMember] public string FileName { get; set; } = "";
        [DataMember] public byte[] Bytes { get; set; }
    }

    /// <summary>消耗品の入出庫の失敗理由</summary>
    public enum StoreOrRetrieveExpendablePartsErr { None = 0, Exception, AccessingFailed, OutOfRange }

    /// <summary>消耗品情報の更新の失敗理由</summary>
    public enum UpdateExpendablePartsInfoErr { None = 0, Exception, AccessingFailed }

    /// <summary>消耗品情報の編集日時確認の結果</summary>
    public enum CheckExpendablePartsInfoEditedDateErr { None = 0, Exception, AccessingFailed, Differences }

    /// <summary>消耗品情報の削除の失敗理由</summary>
    public enum DeleteExpendablePartsInfoErr { None = 0, Exception, AccessingFailed, PartsNotFound }
}
