/*
 * Defines comparison and logical operators with extension methods that evaluate them and render
 * them as text. Each Evaluate tests only one member (LessThan or OR) and treats every other value
 * as the remaining one, so any value cast from outside the enum acts as <= or as AND.
 */
using System.Collections.Generic;

namespace Ralvero.VALVARIO.KMLib.Enums
{
    /// <summary>比較演算子</summary>
    public enum ComparisonOperator
    {
        /// <summary>≦</summary>
        LessEqualThan,
        /// <summary>＜</summary>
        LessThan,
    }

    /// <summary>論理演算子</summary>
    public enum LogicalOperator
    {
        AND,
        OR,
    }

    public static class LogicalOperatorMixIn
    {
        public static List<LogicalOperator> GetAll() => new List<LogicalOperator> { LogicalOperator.AND, LogicalOperator.OR };

        /// <summary>
        /// Example: AND with true and false gives false, while OR with the same inputs gives true.
        /// </summary>
        public static bool Evaluate(this LogicalOperator op, bool left, bool right) => op == LogicalOperator.OR ? left || right : left && right;

        /// <summary>"(left) AND (right)"</summary>
        public static string Expression(this LogicalOperator op, string left, string right) => $"({left}) {op} ({right})";
    }

    public static class ComparisonOperatorMixIn
    {
        /// <summary>left op right を評価します。</summary>
        public static bool Evaluate(this ComparisonOperator op, double left, double right)
            => op == ComparisonOperator.LessThan ? left < right : left <= right;

        /// <summary>演算子の記号</summary>
        public static string Symbol(this ComparisonOperator op)
            => op == ComparisonOperator.LessThan ? "<" : "<=";
    }
}
