/*
 * Data contracts for server records: operation manuals, process-model steps, tool lives and their
 * reset requests, and machine schedules. OperationManualInfo and ToolLife also carry derived
 * read-only values. LifePercent divides the current life by the configured life, so 30 of 120
 * gives 25. It gives 0 when the configured value is 0 or negative.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace GalleVio.SqlServerModel
{
    /// <summary>操作マニュアル情報</summary>
    [DataContract]
    public class OperationManualInfo
    {
        /// <summary>
        /// IsValid depends only on this being non-empty; the other fields are not checked.
        /// </summary>
        [DataMember] public string Id { get; set; } = "";
        [DataMember] public string FileName { get; set; } = "";
        [DataMember] public string McId { get; set; } = "";
        [DataMember] public string PartsNum { get; set; } = "";
        [DataMember] public string ProcessName { get; set; } = "";
        [DataMember] public string MainPrgNo { get; set; } = "";
        [DataMember] public int Length { get; set; }

        /// <summary>A manual is there (it has an id).</summary>
        public bool IsValid => string.IsNullOrEmpty(Id) == false;
    }

    /// <summary>設備の加工モデル</summary>
    [DataContract]
    public class McProcessModelInfo
    {
        /// <summary>
        /// McId, PartsNum and ProcessName say which machine and part process the model belongs to.
        /// Its steps are grouped by ProcessGuid and ordered by ExecOrder.
        /// </summary>
        [DataMember] public string McId { get; set; } = "";
        [DataMember] public string PartsNum { get; set; } = "";
        [DataMember] public string ProcessName { get; set; } = "";
        /// <summary>加工を識別するGUID (one model: all its steps share it)</summary>
        [DataMember] public string ProcessGuid { get; set; } = "";
        /// <summary>モデルの元になった加工の開始日時</summary>
        [DataMember] public DateTime ProcessStartDate { get; set; }
        /// <summary>ステップの所要時間[秒]</summary>
        [DataMember] public double Duration { get; set; }
        /// <summary>ステップの順番 (1から)</summary>
        [DataMember] public int ExecOrder { get; set; }
        [DataMember] public string MainPrgNo { get; set; } = "";
        /// <summary>
        /// PrgNo and BlockNo place the step in a program. MainPrgNo is a separate field naming the
        /// main program.
        /// </summary>
        [DataMember] public string PrgNo { get; set; } = "";
        [DataMember] public int BlockNo { get; set; }
        /// <summary>
        /// ToolNo is a string here, while ToolLife and ToolLifeResetInfo hold it as an int, so
        /// matching them needs a conversion.
        /// </summary>
        [DataMember] public string ToolNo { get; set; } = "";
        /// <summary>中断(作業者の作業)のステップか</summary>
        [DataMember] public bool IsPauseData { get; set; }
        /// <summary>中断要因</summary>
        [DataMember] public int PauseFactor { get; set; }
        /// <summary>編集されたモデルのステップか (false: the logger's original)</summary>
        [DataMember] public bool Edited { get; set; }
        /// <summary>
        /// This is a separate field from Edited; setting one leaves the other as it is.
        /// </summary>
        [DataMember] public DateTime EditedDate { get; set; }
    }

    /// <summary>工具寿命</summary>
    [DataContract]
    public class ToolLife
    {
        /// <summary>
        /// A tool's life is identified by machine, path and tool number together.
        /// </summary>
        [DataMember] public string McId { get; set; } = "";
        [DataMember] public int PathNo { get; set; }
        [DataMember] public int ToolNo { get; set; }
        [DataMember] public string ToolName { get; set; } = "";
        /// <summary>寿命の設定値 (表示用)</summary>
        [DataMember] public double DisplayConfigLifeValue { get; set; }
        /// <summary>寿命の現在値</summary>
        [DataMember] public double CurrentLifeValue { get; set; }

        /// <summary>寿命の消費率[%]</summary>
        public double LifePercent => DisplayConfigLifeValue > 0 ? CurrentLifeValue / DisplayConfigLifeValue * 100 : 0;
    }

    /// <summary>工具寿命のリセット要求 (the logger resets the tool's life and completes it)</summary>
    [DataContract]
    public class ToolLifeResetInfo
    {
        /// <summary>
        /// The McId, PathNo and ToolNo triple names the same tool as a ToolLife record.
        /// </summary>
        [DataMember] public string McId { get; set; } = "";
        [DataMember] public int PathNo { get; set; }
        [DataMember] public int ToolNo { get; set; }
        [DataMember] public DateTime RequestDate { get; set; }
        /// <summary>
        /// This records who asked for the reset, next to when (RequestDate).
        /// </summary>
        [DataMember] public string RequestUser { get; set; } = "";
        /// <summary>
        /// This starts false on a new request.
        /// </summary>
        [DataMember] public bool IsCompleted { get; set; }
    }

    /// <summary>設備の加工予定</summary>
    [DataContract]
    public class MachinerySchedule
    {
        [DataMember] public string McId { get; set; } = "";
        [DataMember] public DateTime StartDate { get; set; }
        [DataMember] public DateTime EndDate { get; set; }
        [DataMember] public string ProcessName { get; set; } = "";
        /// <summary>
        /// The part number is named PartsNo here, where the other records use PartsNum.
        /// </summary>
        [DataMember] public string PartsNo { get; set; } = "";
    }
}
