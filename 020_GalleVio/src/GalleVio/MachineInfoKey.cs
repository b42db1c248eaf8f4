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

        /// <summary>設備の大分類</summary>
        [DataMember]
        public MachineMajorType MajorType { get; set; }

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

        /// <summary>無効(廃棄・撤去)か</summary>
        [DataMember]
        public bool IsDisable { get; set; }

        /// <summary>PCの撤去日</summary>
        [DataMember]
        public DateTimeOffset? PcRemovalDate { get; set; }

        /// <summary>設備の廃棄日</summary>
        [DataMember]
        public DateTimeOffset? MachineDisposalDate { get; set; }

        /// <summary>"国,会社,工場,建屋,ライン,設備名"</summary>
        public string ToDisplayStringWithCountry(string separator)
            => string.Join(separator, new[] { Country, Company, Factory, Building, LineName, Name });

        /// <summary>並べ替えの比較(会社・工場・建屋・ライン・設備名、descending なら逆順)</summary>
        public static Func<MachineInfoKey, MachineInfoKey, int> GetSortComparison(bool descending)
            => (x, y) =>
            {
                var result = string.Compare(x.ToDisplayStringWithCountry("\t"), y.ToDisplayStringWithCountry("\t"), StringComparison.Ordinal);
                return descending ? -result : result;
            };
    }

    /// <summary>設備の取得条件</summary>
    [DataContract]
    public class GetMcArgs
    {
        [DataMember]
        public List<string> McIds { get; set; } = new List<string>();
    }
}
