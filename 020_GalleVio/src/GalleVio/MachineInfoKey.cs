/*
 * Carries one machine's registration record, and the argument for fetching machines by id, as data
 * contracts, so only members marked DataMember travel between client and server. The display
 * string joins country, company, factory, building, line and name in that order. The sort
 * comparison is built on that same string, so both follow one field order. Initializers such as
 * the empty strings, MainAxisCount = 1 and X/Y/Z enabled apply only to objects built in code,
 * because DataContractSerializer creates instances without running them.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace GalleVio
{
    /// <summary>設備の登録情報</summary>
    [DataContract]
    public class MachineInfoKey
    {
        /// <summary>設備ID</summary>
        [DataMember]
        public string McId { get; set; } = "";

        /// <summary>設備名</summary>
        [DataMember]
        public string Name { get; set; } = "";

        /// <summary>The user who last edited the machine record.</summary>
        [DataMember] public string EditUser { get; set; } = "";

        /// <summary>設備の大分類</summary>
        [DataMember]
        public MachineMajorType MajorType { get; set; }

        /// <summary>
        /// First field of the joined display string, so it decides the sort before any other field.
        /// An empty country sorts ahead of one starting with a letter, since the tab that follows
        /// it is lower in ordinal order.
        /// </summary>
        [DataMember]
        public string Country { get; set; } = "";

        [DataMember]
        public string Company { get; set; } = "";

        [DataMember]
        public string Factory { get; set; } = "";

        [DataMember]
        public string Building { get; set; } = "";

        /// <summary>ライン名</summary>
        [DataMember]
        public string LineName { get; set; } = "";

        /// <summary>The machine works the same processes as others (the tool-life monitor forecasts it even with no schedule).</summary>
        [DataMember]
        public bool SameWorkProcessMc { get; set; }

        /// <summary>無効(廃棄・撤去)か</summary>
        [DataMember]
        public bool IsDisable { get; set; }

        /// <summary>PCの撤去日</summary>
        [DataMember]
        public DateTimeOffset? PcRemovalDate { get; set; }

        /// <summary>設備の廃棄日</summary>
        [DataMember]
        public DateTimeOffset? MachineDisposalDate { get; set; }

        /// <summary>加工の種類 (MC / LATHE / LASER / WELDER)</summary>
        [DataMember]
        public string FocusType { get; set; } = "";

        /// <summary>NC装置の種類 (e.g. "FANUC 30i")</summary>
        [DataMember]
        public string CncType { get; set; } = "";

        /// <summary>主軸数</summary>
        [DataMember]
        public int MainAxisCount { get; set; } = 1;

        /// <summary>副軸 X/Y/Z/A/B/C があるか</summary>
        [DataMember] public bool AxisXEnabled { get; set; } = true;
        /// <summary>
        /// Y and Z default to enabled like X, while A, B and C below default to off.
        /// </summary>
        [DataMember] public bool AxisYEnabled { get; set; } = true;
        [DataMember] public bool AxisZEnabled { get; set; } = true;
        [DataMember] public bool AxisAEnabled { get; set; }
        [DataMember] public bool AxisBEnabled { get; set; }
        [DataMember] public bool AxisCEnabled { get; set; }

        /// <summary>異常負荷検知オプションがあるか</summary>
        [DataMember]
        public bool AbnormalLoadDetOption { get; set; }

        /// <summary>ロガーにAI(異常検知)のドライバが入っているか</summary>
        [DataMember]
        public bool AiDriverInstalled { get; set; }

        /// <summary>"国,会社,工場,建屋,ライン,設備名"</summary>
        public string ToDisplayStringWithCountry(string separator)
            => string.Join(separator, new[] { Country, Company, Factory, Building, LineName, Name });

        /// <summary>並べ替えの比較(会社・工場・建屋・ライン・設備名、descending なら逆順)</summary>
        public static Func<MachineInfoKey, MachineInfoKey, int> GetSortComparison(bool descending)
            => (x, y) =>
            {
                // Compares the tab-joined fields ordinally, by character code and not by culture,
                // so uppercase sorts before lowercase. For example, with companies "A" and "AB",
                // "A\t…" meets "AB\t…" at tab (9) against 'B' (66), so "A" comes first.
                var result = string.Compare(x.ToDisplayStringWithCountry("\t"), y.ToDisplayStringWithCountry("\t"), StringComparison.Ordinal);
                // Negating flips the order while keeping 0 for equal keys.
                return descending ? -result : result;
            };
    }

    /// <summary>設備の取得条件</summary>
    [DataContract]
    public class GetMcArgs
    {
        /// <summary>
        /// Ids of the machines to fetch; starts empty.
        /// </summary>
        [DataMember]
        public List<string> McIds { get; set; } = new List<string>();
    }
}
