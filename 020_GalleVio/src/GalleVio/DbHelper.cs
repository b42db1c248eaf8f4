using System.Collections.Generic;
using System.Linq;

namespace GalleVio
{
    /// <summary>
    /// Builds the WHERE fragments of the server's searches. Values are never written into the SQL: each fragment names
    /// parameters @{column}{i} (i = index in the value list), which the caller binds to the values in the same order.
    /// </summary>
    public static class DbHelper
    {
        /// <summary>"(column LIKE @column0 OR column LIKE @column1 …)"; the caller binds "%value%".</summary>
        public static string GenerateLikeStatement(string column, IList<string> values)
            => Or(values.Select((_, i) => $"{column} LIKE @{column}{i}"));

        /// <summary>Like GenerateLikeStatement, for part numbers (the caller binds "value%").</summary>
        public static string GenerateLikeStatementForWorkPartsNo(string column, IList<string> values)
            => GenerateLikeStatement(column, values);

        /// <summary>For a column that holds a list ("a,b,c"): "(',' + column + ',' LIKE @column0 OR …)"; the caller binds "%,value,%".</summary>
        public static string GenerateLikeStatementForList<T>(string column, IList<T> values)
            => Or(values.Select((_, i) => $"',' + {column} + ',' LIKE @{column}{i}"));

        /// <summary>"column IN (@column0, @column1 …)"; no value gives a condition that matches nothing.</summary>
        public static string GenerateInStatement(string column, IList<string> values)
            => In(column, column, values);

        /// <summary>
        /// The machines of mcIds, grouped by data attribute: "((attrColumn = @attrColumn0 AND column IN (@column0_0 …)) OR …)".
        /// </summary>
        public static string CreateWhereStr(string column, string attrColumn, Dictionary<DataAttributeKey, List<string>> mcIds)
            => mcIds.Any()
                ? Or(mcIds.Select((pair, i) => $"({attrColumn} = @{attrColumn}{i} AND {In(column, $"{column}{i}_", pair.Value)})"))
                : "0 = 1";

        static string In(string column, string paramName, IList<string> values)
            => values.Any() ? $"{column} IN ({string.Join(", ", values.Select((_, i) => $"@{paramName}{i}"))})" : "0 = 1";

        static string Or(IEnumerable<string> conditions)
        {
            var list = conditions.ToList();
            return list.Any() ? $"({string.Join(" OR ", list)})" : "0 = 1";
        }
    }

    /// <summary>設備データの属性(データの格納先を分けるキー)</summary>
    public class DataAttributeKey
    {
        public string DataAttributeStr { get; set; } = "";

        public override bool Equals(object obj) => obj is DataAttributeKey key && key.DataAttributeStr == DataAttributeStr;

        public override int GetHashCode() => DataAttributeStr.GetHashCode();
    }
}
