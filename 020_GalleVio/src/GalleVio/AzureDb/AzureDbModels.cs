/*
 * Defines the serializable records exchanged with the history database: process start, end, pause
 * and stop, production volume, alarms, abnormal PC shutdowns, expendable parts, and process-stop
 * aggregates. Only members marked [DataMember] travel with a record, so IsFullStock, IsEmptyStock
 * and DefaultCurrencySymbol stay local. ProcessEnd, Alarm, ProcessPause, Aggregate and
 * MeasStartEnd also implement the Plugin interfaces, which give plugins a read-only view. On
 * ExpendablePartsInfo, a MaxStock of 0 means no limit. With MaxStock 10, a Stock of 10 or 12 is
 * full, but with MaxStock 0 no stock is ever full. IsEmptyStock is true for a Stock of 0 or -1.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace GalleVio.AzureDb
{
    /// <summary>加工終了</summary>
    [DataContract]
    public class ProcessEnd : Plugin.IProcessEnd
    {
        /// <summary>
        /// String members start non-null, so a newly built record holds empty strings rather than
        /// nulls until they are set.
        /// </summary>
        [DataMember] public string McId { get; set; } = "";
        [DataMember] public DateTime StartDate { get; set; }
        [DataMember] public DateTime EndDate { get; set; }
        [DataMember] public string ProcessName { get; set; } = "";
        [DataMember] public string WorkPartsNo { get; set; } = "";
        [DataMember] public string WorkPartsName { get; set; } = "";
        [DataMember] public string MainPrgNo { get; set; } = "";
        /// <summary>
        /// Nullable, so a record can carry no cycle time at all. CutTime is a plain double and
        /// reads as 0 when unset.
        /// </summary>
        [DataMember] public double? CycleTime { get; set; }
        [DataMember] public double CutTime { get; set; }
        /// <summary>
        /// Held as text, not as a number.
        /// </summary>
        [DataMember] public string CommentCount { get; set; } = "";
        [DataMember] public int SystemNo { get; set; }
        /// <summary>
        /// The location fields from EquipmentName up to Country are the same set UnusualPcOff
        /// carries. ExpendablePartsInfo keeps only Country, Company and Factory.
        /// </summary>
        [DataMember] public string EquipmentName { get; set; } = "";
        [DataMember] public string LineName { get; set; } = "";
        [DataMember] public string Building { get; set; } = "";
        [DataMember] public string Factory { get; set; } = "";
        [DataMember] public string Company { get; set; } = "";
        [DataMember] public string Country { get; set; } = "";
        [DataMember] public string WorkId { get; set; } = "";
    }

    /// <summary>加工停止 (from the end of one process of a machine to the start of its next)</summary>
    [DataContract]
    public class ProcessStop
    {
        /// <summary>
        /// Unlike ProcessEnd, a stop keeps no part or program details, only the machine and the two
        /// bounds of the stop.
        /// </summary>
        [DataMember] public string McId { get; set; } = "";
        [DataMember] public DateTime StartDate { get; set; }
        [DataMember] public DateTime EndDate { get; set; }
    }

    /// <summary>生産数 (the pieces a machine finished, as its counter reported them)</summary>
    [DataContract]
    public class ProductionVolume
    {
        [DataMember] public string McId { get; set; } = "";
        [DataMember] public DateTime Date { get; set; }
        [DataMember] public int Volume { get; set; }
    }

    /// <summary>加工開始</summary>
    [DataContract]
    public class ProcessStart
    {
        /// <summary>
        /// A start record has no EndDate. A ProcessEnd carries both the StartDate and the EndDate
        /// of the finished process.
        /// </summary>
        [DataMember] public string McId { get; set; } = "";
        [DataMember] public DateTime StartDate { get; set; }
        [DataMember] public string ProcessName { get; set; } = "";
        [DataMember] public string WorkPartsNo { get; set; } = "";
        [DataMember] public string MainPrgNo { get; set; } = "";
    }

    /// <summary>アラーム (one alarm of a machine, from its start to its end)</summary>
    [DataContract]
    public class Alarm : Plugin.IAlarm
    {
        [DataMember] public string McId { get; set; } = "";
        /// <summary>
        /// Held as a string, not a number, so any leading zeros in the alarm number are kept.
        /// </summary>
        [DataMember] public string AlarmNo { get; set; } = "";
        [DataMember] public string AlarmContent { get; set; } = "";
        [DataMember] public DateTime AlarmStartDate { get; set; }
        [DataMember] public DateTime AlarmEndDate { get; set; }
    }

    /// <summary>PCの異常終了</summary>
    [DataContract]
    public class UnusualPcOff
    {
        [DataMember] public DateTime LocalDate { get; set; }
        [DataMember] public string AppName { get; set; } = "";
        [DataMember] public string Version { get; set; } = "";
        [DataMember] public string PcName { get; set; } = "";
        [DataMember] public string McId { get; set; } = "";
        [DataMember] public string Country { get; set; } = "";
        [DataMember] public string Company { get; set; } = "";
        [DataMember] public string Factory { get; set; } = "";
        [DataMember] public string Building { get; set; } = "";
        [DataMember] public string LineName { get; set; } = "";
        [DataMember] public string EquipmentName { get; set; } = "";
        [DataMember] public string ClientIpAddress { get; set; } = "";
        [DataMember] public string ControllerNameWithGui { get; set; } = "";
        [DataMember] public string McType { get; set; } = "";
        [DataMember] public string FocusType { get; set; } = "";
        [DataMember] public string CncType { get; set; } = "";
        [DataMember] public string CncSeries { get; set; } = "";
        [DataMember] public string CncSubVer { get; set; } = "";
        [DataMember] public string CncCommType { get; set; } = "";
        [DataMember] public string PcManufacture { get; set; } = "";
        [DataMember] public string PcModel { get; set; } = "";
        [DataMember] public string PcSkuNumber { get; set; } = "";
        [DataMember] public string PcOsVersion { get; set; } = "";
        /// <summary>
        /// The total usage time travels as text, not as a TimeSpan or a number.
        /// </summary>
        [DataMember] public string TotalUsageTimeStr { get; set; } = "";
        /// <summary>何が起きたか</summary>
        [DataMember] public GalleVio.Enums.UnusualPcOffEventType EventType { get; set; }
        /// <summary>サーバーへのつなぎ方</summary>
        [DataMember] public GalleVio.Enums.ServerConnectionType ServerConnectionType { get; set; }
    }

    /// <summary>消耗品・予備品情報</summary>
    [DataContract]
    public class ExpendablePartsInfo
    {
        /// <summary>A new part comes with its own id, which the server keeps.</summary>
        [DataMember] public string Id { get; set; } = Guid.NewGuid().ToString();
        /// <summary>
        /// IsSameUser compares this with ordinal, case-insensitive equality: "Abc" matches "ABC",
        /// but an empty UserId does not match a non-empty id.
        /// </summary>
        [DataMember] public string UserId { get; set; } = "";
        [DataMember] public string Country { get; set; } = "";
        [DataMember] public string Company { get; set; } = "";
        [DataMember] public string Factory { get; set; } = "";
        /// <summary>通貨記号の既定値</summary>
        public const string DefaultCurrencySymbol = "¥";

        /// <summary>
        /// Starts empty, not as DefaultCurrencySymbol. Nothing in this class substitutes the
        /// default when the symbol is blank.
        /// </summary>
        [DataMember] public string CurrencySymbol { get; set; } = "";
        [DataMember] public string WarehouseManagerMailAddress { get; set; } = "";
        /// <summary>
        /// Starts as an empty list, so a new instance can take machine ids without a null check.
        /// </summary>
        [DataMember] public List<string> ComplementaryMcIds { get; set; } = new List<string>();
        [DataMember] public string SpecPdfFileId { get; set; } = "";
        [DataMember] public string SpecPdfFileName { get; set; } = "";
        [DataMember] public DateTime LastEditedDate { get; set; }
        /// <summary>品名</summary>
        [DataMember] public string PartsName { get; set; } = "";
        /// <summary>型式</summary>
        [DataMember] public string ModelNo { get; set; } = "";
        /// <summary>メーカー</summary>
        [DataMember] public string Maker { get; set; } = "";
        /// <summary>保管場所</summary>
        [DataMember] public string StorageLocation { get; set; } = "";
        /// <summary>単価</summary>
        [DataMember] public double UnitPrice { get; set; }
        /// <summary>在庫数</summary>
        [DataMember] public int Stock { get; set; }
        /// <summary>最大在庫数 (0: no maximum)</summary>
        [DataMember] public int MaxStock { get; set; }
        /// <summary>備考</summary>
        [DataMember] public string Remarks { get; set; } = "";

        /// <summary>在庫が最大か (nothing more can be stored)</summary>
        public bool IsFullStock => MaxStock > 0 && Stock >= MaxStock;
        /// <summary>在庫が無いか (nothing can be retrieved)</summary>
        public bool IsEmptyStock => Stock <= 0;

        /// <summary>userId が登録した消耗品か</summary>
        public bool IsSameUser(string userId) => string.Equals(UserId, userId, StringComparison.OrdinalIgnoreCase);
    }

    /// <summary>加工停止の集計</summary>
    [DataContract]
    public class AggregateProcessStop
    {
        [DataMember] public string McId { get; set; } = "";
        [DataMember] public DateTime AggregateDate { get; set; }
        /// <summary>停止の前が加工か</summary>
        [DataMember] public bool PrevIsProcess { get; set; }
        /// <summary>停止の後が加工か</summary>
        [DataMember] public bool NextIsProcess { get; set; }
        /// <summary>停止時間の中央値[分]</summary>
        [DataMember] public double StopTimeMedian { get; set; }
    }

    /// <summary>集計</summary>
    [DataContract]
    public class Aggregate : Plugin.IAggregate
    {
    }

    /// <summary>加工中断</summary>
    [DataContract]
    public class ProcessPause : Plugin.IProcessPause
    {
        /// <summary>
        /// Plugins see only part of this record through IProcessPause: EndDate and PauseFactor are
        /// not in that interface.
        /// </summary>
        [DataMember] public string McId { get; set; } = "";
        [DataMember] public DateTime StartDate { get; set; }
        [DataMember] public DateTime EndDate { get; set; }
        /// <summary>中断要因 ("|" separated)</summary>
        [DataMember] public string PauseFactor { get; set; } = "";
        /// <summary>中断時間[分]</summary>
        [DataMember] public double PauseTime { get; set; }
        [DataMember] public string WorkPartsNo { get; set; } = "";
        [DataMember] public string ProcessName { get; set; } = "";
        [DataMember] public string MainPrgNo { get; set; } = "";
        [DataMember] public string NowPrgNo { get; set; } = "";
        /// <summary>
        /// Nullable, so a pause may carry no program row. It stays null until set.
        /// </summary>
        [DataMember] public int? PrgRow { get; set; }
        /// <summary>作業者連携の作業時間[分]</summary>
        [DataMember] public double WorkerLinkWorkingTime { get; set; }
    }

    /// <summary>計測開始・終了</summary>
    [DataContract]
    public class MeasStartEnd : Plugin.IMeasStartEnd
    {
    }
}
