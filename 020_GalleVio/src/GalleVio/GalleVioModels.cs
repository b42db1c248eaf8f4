/*
 * Data contracts exchanged with the server: login summaries, a process identified by part number,
 * process name and program, tool-process keys, operation manuals and board posts. Only DataMember
 * properties are serialized, and the helper methods and IsDefault are evaluated locally.
 * PipeProcessInfo is the type with behavior: it can be copied by its constructor or CopyFrom,
 * joined into one display text, or tested for being empty in all four fields.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace GalleVio
{
    /// <summary>ビューアーのログイン集計</summary>
    [DataContract]
    public class ViewerLoginSummary
    {
        [DataMember] public string CompanyName { get; set; } = "";
        [DataMember] public string Place { get; set; } = "";
        [DataMember] public string Department { get; set; } = "";
        [DataMember] public string Group { get; set; } = "";
        [DataMember] public string Division { get; set; } = "";
        [DataMember] public int LoginCount { get; set; }
        [DataMember] public double LoginMinutes { get; set; }

        /// <summary>所属が空か</summary>
        public bool InfoIsEmpty()
            => string.IsNullOrEmpty(CompanyName) && string.IsNullOrEmpty(Place) && string.IsNullOrEmpty(Department)
            && string.IsNullOrEmpty(Group) && string.IsNullOrEmpty(Division);
    }

    /// <summary>日毎のビューアーのログイン集計</summary>
    [DataContract]
    public class ViewerLoginSummaryDaily : ViewerLoginSummary
    {
        [DataMember] public DateTime LoginDate { get; set; }
    }

    /// <summary>加工(品番・工程・プログラム)</summary>
    [DataContract]
    public class PipeProcessInfo
    {
        public PipeProcessInfo()
        {
        }

        /// <summary>
        /// Copies the four texts field by field. src must not be null, because its members are read
        /// without a check.
        /// </summary>
        public PipeProcessInfo(PipeProcessInfo src)
        {
            ProcessKey = src.ProcessKey;
            PartsNum = src.PartsNum;
            ProcessName = src.ProcessName;
            PrgName = src.PrgName;
        }

        /// <summary>指定なしの加工</summary>
        public static PipeProcessInfo CreateDefault() => new PipeProcessInfo();

        /// <summary>"品番 工程名 プログラム"</summary>
        public string ToStr() => string.Join(" ", new[] { PartsNum, ProcessName, PrgName });

        /// <summary>指定なしの加工か</summary>
        public bool IsDefault => string.IsNullOrEmpty(ProcessKey) && string.IsNullOrEmpty(PartsNum) && string.IsNullOrEmpty(ProcessName) && string.IsNullOrEmpty(PrgName);

        /// <summary>
        /// Does the same copy as the constructor but into an existing object, so everyone holding
        /// this reference sees the new values.
        /// </summary>
        public void CopyFrom(PipeProcessInfo src)
        {
            ProcessKey = src.ProcessKey;
            PartsNum = src.PartsNum;
            ProcessName = src.ProcessName;
            PrgName = src.PrgName;
        }

        /// <summary>
        /// ProcessKey counts toward IsDefault but is left out of ToStr. For example, "A1", "OP10"
        /// and "" give "A1 OP10 " with a trailing space, because Join keeps empty parts.
        /// </summary>
        [DataMember] public string ProcessKey { get; set; } = "";
        [DataMember] public string PartsNum { get; set; } = "";
        [DataMember] public string ProcessName { get; set; } = "";
        [DataMember] public string PrgName { get; set; } = "";
    }

    /// <summary>操作マニュアル</summary>
    [DataContract]
    public class OperationManual
    {
        /// <summary>
        /// Neither member has an initializer, so both stay null until they are set.
        /// </summary>
        [DataMember] public SqlServerModel.OperationManualInfo OperationManualInfo { get; set; }
        [DataMember] public byte[] Bytes { get; set; }
    }

    /// <summary>加工の工具情報</summary>
    [DataContract]
    public class ProcessToolInfo
    {
        /// <summary>
        /// EqualsInfo compares these four fields with ordinal, case-sensitive string equality, and
        /// other must not be null.
        /// </summary>
        [DataMember] public string McId { get; set; } = "";
        [DataMember] public string WorkPartsNo { get; set; } = "";
        [DataMember] public string ProcessName { get; set; } = "";
        [DataMember] public string MainPrgNo { get; set; } = "";

        /// <summary>同じ設備・加工か</summary>
        public bool EqualsInfo(ProcessToolInfo other)
            => McId == other.McId && WorkPartsNo == other.WorkPartsNo && ProcessName == other.ProcessName && MainPrgNo == other.MainPrgNo;
    }

    /// <summary>掲示板の投稿</summary>
    [DataContract]
    public class BbsPost
    {
        [DataMember] public string Url { get; set; } = "";
        /// <summary>題名</summary>
        [DataMember] public string Title { get; set; } = "";
        /// <summary>投稿日時</summary>
        [DataMember] public DateTimeOffset Date { get; set; }
    }
}
