using System.Collections.Generic;
using System.Runtime.Serialization;

namespace GalleVio
{
    /// <summary>
    /// One page of a search: the rows from offset up to limit, and how many rows match in all.
    /// </summary>
    [DataContract]
    public class SearchResult<T>
    {
        [DataMember]
        public List<T> ResultList { get; set; } = new List<T>();

        /// <summary>条件に合う全件数</summary>
        [DataMember]
        public int Count { get; set; }

        /// <summary>検索についての知らせ(件数の上限を超えたときなど)</summary>
        [DataMember]
        public string Message { get; set; } = "";
    }
}
