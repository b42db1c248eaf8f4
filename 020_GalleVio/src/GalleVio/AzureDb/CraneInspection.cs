/*
 * Models the result of a crane's periodic self-inspection. A header holds the machine, equipment,
 * building, rated load, date and inspector, and each inspection row holds a judge, defect, action,
 * person and two dates. CopyFrom duplicates another result so that edits to the copy's items leave
 * the source untouched. Judges map to a mark for the sheet and to a localized name, and
 * CreateItems builds the row definitions from the string table at four entries per row.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;
using GalleVio.CraneInspections;

namespace GalleVio.AzureDb
{
    /// <summary>クレーンの定期自主検査の結果</summary>
    [DataContract]
    public class CraneInspection
    {
        /// <summary>
        /// Each new instance gets a fresh GUID string. CopyFrom overwrites it with the source's id,
        /// so a copy and its source share one id.
        /// </summary>
        [DataMember] public string Id { get; set; } = Guid.NewGuid().ToString();
        [DataMember] public string McId { get; set; } = "";
        /// <summary>設備名</summary>
        [DataMember] public string EquipmentName { get; set; } = "";
        /// <summary>設置場所(建屋)</summary>
        [DataMember] public string Building { get; set; } = "";
        /// <summary>定格荷重(t)</summary>
        [DataMember] public double RatedLoad { get; set; }
        /// <summary>検査日</summary>
        [DataMember] public DateTime InspectionDate { get; set; }
        /// <summary>検査者</summary>
        [DataMember] public string Inspector { get; set; } = "";
        /// <summary>項目ごとの結果</summary>
        [DataMember] public CraneInspectionDetail Detail { get; set; } = new CraneInspectionDetail();

        /// <summary>他の検査結果の内容を写す(項目は複製する)</summary>
        public void CopyFrom(CraneInspection other)
        {
            Id = other.Id;
            McId = other.McId;
            EquipmentName = other.EquipmentName;
            Building = other.Building;
            RatedLoad = other.RatedLoad;
            InspectionDate = other.InspectionDate;
            Inspector = other.Inspector;
            // A new detail and new item objects are built, so the two results share no list or
            // item afterwards. Any field added to CraneInspectionItem must also be copied here.
            // Both other and other.Detail must be non-null, or a NullReferenceException is thrown.
            Detail = new CraneInspectionDetail();
            foreach (var item in other.Detail.Items)
            {
                Detail.Items.Add(new CraneInspectionItem
                {
                    Id = item.Id, Judge = item.Judge, Defect = item.Defect, Action = item.Action,
                    Person = item.Person, ScheduledDate = item.ScheduledDate, CompletedDate = item.CompletedDate,
                });
            }
        }
    }
}

namespace GalleVio.CraneInspections
{
    /// <summary>検査項目ごとの結果</summary>
    [DataContract]
    public class CraneInspectionDetail
    {
        [DataMember] public List<CraneInspectionItem> Items { get; set; } = new List<CraneInspectionItem>();
    }

    /// <summary>1 項目の結果: 判定、不具合、処置、担当、予定日、完了日</summary>
    [DataContract]
    public class CraneInspectionItem
    {
        /// <summary>検査項目(<see cref="CraneInspectionItemInfo.Id"/>)</summary>
        [DataMember] public int Id { get; set; }
        /// <summary>
        /// Defaults to None (0) until judged.
        /// </summary>
        [DataMember] public CraneInspectionJudge Judge { get; set; }
        [DataMember] public string Defect { get; set; } = "";
        [DataMember] public string Action { get; set; } = "";
        [DataMember] public string Person { get; set; } = "";
        [DataMember] public DateTime ScheduledDate { get; set; }
        [DataMember] public DateTime CompletedDate { get; set; }
    }

    /// <summary>判定</summary>
    public enum CraneInspectionJudge
    {
        /// <summary>未判定</summary>
        None = 0,
        /// <summary>良好</summary>
        A,
        /// <summary>要観察</summary>
        B,
        /// <summary>要修理</summary>
        C,
    }

    /// <summary>
    /// Name reads entry (int)judge + 1, so None reads entry 1, A reads 2, B reads 3 and C reads 4
    /// of the "CraneInspectionJudge" section.
    /// </summary>
    public static class CraneInspectionJudgeMixin
    {
        /// <summary>検査表に書く記号</summary>
        public static string Mark(this CraneInspectionJudge judge)
        {
            // Only A, B and C have marks. None, or any value cast from another number, returns an
            // empty string.
            switch (judge)
            {
                case CraneInspectionJudge.A: return "○";
                case CraneInspectionJudge.B: return "△";
                case CraneInspectionJudge.C: return "×";
                default: return "";
            }
        }

        /// <summary>判定の名前 (文字列表の "CraneInspectionJudge" 節)</summary>
        public static string Name(this CraneInspectionJudge judge) => PipeApp.ResStr.Get("CraneInspectionJudge", (int)judge + 1);
    }

    /// <summary>定期自主検査の項目(検査表の行): 分類、内容、判定方法</summary>
    public class CraneInspectionItemInfo
    {
        /// <summary>
        /// Matches CraneInspectionItem.Id. CreateItems numbers the rows from 1 to ItemCount.
        /// </summary>
        public int Id { get; set; }
        public string Class1 { get; set; } = "";
        public string Class2 { get; set; } = "";
        public string Summary { get; set; } = "";
        public string JudgeMethod { get; set; } = "";

        /// <summary>
        /// 月例の定期自主検査の項目 (文字列表の "CraneInspectionItemInfo" 節、1 項目 4 行: 分類1, 分類2, 内容, 判定方法)。
        /// all: 全項目 (false なら判定の必要な項目のみ = 全項目)。
        /// </summary>
        public static List<CraneInspectionItemInfo> CreateItems(bool all)
        {
            var ret = new List<CraneInspectionItemInfo>();
            for (var id = 1; id <= ItemCount; id++)
            {
                // Each call builds a new list. For id 3, n is 8, so the row reads entries 9 to 12,
                // and the eight rows together read entries 1 to 32.
                var n = (id - 1) * 4;
                ret.Add(new CraneInspectionItemInfo
                {
                    Id = id,
                    Class1 = ResStr(n + 1),
                    Class2 = ResStr(n + 2),
                    Summary = ResStr(n + 3),
                    JudgeMethod = ResStr(n + 4),
                });
            }
            return ret;
        }

        /// <summary>
        /// Sets how many rows are read. Eight rows need 32 string-table entries.
        /// </summary>
        private const int ItemCount = 8;

        private static string ResStr(int no) => PipeApp.ResStr.Get(nameof(CraneInspectionItemInfo), no);
    }
}
