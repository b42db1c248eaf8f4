/*
 * Extension methods that fold null and out-of-range input into fixed results instead of
 * exceptions: text slicing returns "", parsing returns a default value, and line-break handling
 * treats CRLF, CR and LF alike. Number parsing always uses the invariant culture, so "1.5" reads
 * the same on every machine. The CSV pair is built to round-trip: SplitCsvLine undoes the quoting
 * and doubled quotes that JoinCsvLine adds.
 */
using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Text;
using System.Text.RegularExpressions;

namespace Ralvero.Common.Data
{
    public static class StringMixIn
    {
        public static bool IsNullOrEmpty(this string str) => string.IsNullOrEmpty(str);

        public static bool IsNullOrWhiteSpace(this string str) => string.IsNullOrWhiteSpace(str);

        public static string FormatStr(this string format, params object[] args) => string.Format(format, args);

        /// <summary>
        /// Ordinal comparison ignores culture rules, and two nulls count as equal.
        /// </summary>
        public static bool EqualsIgnoreCase(this string str, string value) => string.Equals(str, value, StringComparison.OrdinalIgnoreCase);

        /// <summary>Equal (ignoring case) to any of the values.</summary>
        public static bool EqualsIgnoreCase(this string str, IEnumerable<string> values) => values.Any(x => str.EqualsIgnoreCase(x));

        /// <summary>暗号化 (CryptoString)</summary>
        public static string Encrypto(this string str) => CryptoString.Encrypto(str);

        /// <summary>復号 (CryptoString)</summary>
        public static string Decrypto(this string str) => CryptoString.Decrypto(str);

        /// <summary>先頭から length 文字 (短ければ全体)</summary>
        public static string Left(this string str, int length)
        {
            // A null string is treated as empty rather than throwing.
            if (str == null) { return ""; }
            // A negative length is clamped to 0, so "abc".Left(-1) gives "".
            return length >= str.Length ? str : str.Substring(0, Math.Max(length, 0));
        }

        /// <summary>末尾の length 文字 (短ければ全体)</summary>
        public static string Right(this string str, int length)
        {
            // Same null rule as Left.
            if (str == null) { return ""; }
            // A negative length is clamped to 0, so Substring starts at str.Length and returns "".
            return length >= str.Length ? str : str.Substring(str.Length - Math.Max(length, 0));
        }

        /// <summary>start 文字目から最後まで (範囲外なら "")</summary>
        public static string Mid(this string str, int start)
        {
            // A start at or past the end returns "" rather than throwing.
            if (str == null || start >= str.Length) { return ""; }
            // A negative start is clamped to 0, so "abc".Mid(-2) returns the whole string.
            return str.Substring(Math.Max(start, 0));
        }

        /// <summary>
        /// Slices from start, then keeps at most length characters: "abcdef".Mid(2, 3) gives "cde".
        /// </summary>
        public static string Mid(this string str, int start, int length) => str.Mid(start).Left(length);

        /// <summary>CRLF, CR, LF のどれでも区切ります</summary>
        public static string[] SplitCRLF(this string str)
            => (str ?? "").Replace("\r\n", "\n").Replace('\r', '\n').Split('\n');

        /// <summary>改行 (CRLF, CR, LF) を newValue に置き換えます</summary>
        public static string ReplaceCRLF(this string str, string newValue)
            => (str ?? "").Replace("\r\n", "\n").Replace("\r", "\n").Replace("\n", newValue);

        /// <summary>
        /// UTF-8 is the default; a null string encodes to an empty array.
        /// </summary>
        public static byte[] EncodeToBytes(this string str) => str.EncodeToBytes(Encoding.UTF8);

        public static byte[] EncodeToBytes(this string str, Encoding encoding) => encoding.GetBytes(str ?? "");

        public static string DecodeToStr(this byte[] bytes) => bytes.DecodeToStr(Encoding.UTF8);

        public static string DecodeToStr(this byte[] bytes, Encoding encoding) => encoding.GetString(bytes);

        public static FileInfo ToFile(this string path) => new FileInfo(path);

        public static DirectoryInfo ToDir(this string path) => new DirectoryInfo(path);

        /// <summary>
        /// A null input is matched as "", so a pattern that accepts an empty string returns true.
        /// </summary>
        public static bool IsMatch(this string str, string pattern) => Regex.IsMatch(str ?? "", pattern);

        public static bool IsMatch(this string str, string pattern, RegexOptions options) => Regex.IsMatch(str ?? "", pattern, options);

        /// <summary>括りの印 (既定 "||") を取り除きます: "||稼働状況||" → "稼働状況"</summary>
        public static string RemoveBracket(this string str, string bracket = "||") => (str ?? "").Replace(bracket, "");

        /// <summary>
        /// Text that fails to parse, including null, gives 0.
        /// </summary>
        public static int ToInt(this string str) => str.ToInt(0);

        /// <summary>
        /// The invariant culture and NumberStyles.Integer accept a sign and surrounding spaces but
        /// no group separators, so "1,000" gives the default.
        /// </summary>
        public static int ToInt(this string str, int defaultValue)
            => int.TryParse(str, NumberStyles.Integer, CultureInfo.InvariantCulture, out var v) ? v : defaultValue;

        public static double ToDbl(this string str) => str.ToDbl(0);

        public static double ToDbl(this string str, double defaultValue)
            => double.TryParse(str, NumberStyles.Float, CultureInfo.InvariantCulture, out var v) ? v : defaultValue;

        /// <summary>
        /// Parses as a double and then narrows to float, so the result can differ in the last
        /// digits from ToFloat(str, def).
        /// </summary>
        public static float ToFloat(this string str) => (float)str.ToDbl(0);

        /// <summary>The number, or def when the text is not one.</summary>
        public static float ToFloat(this string str, float def)
            => float.TryParse(str, System.Globalization.NumberStyles.Float, System.Globalization.CultureInfo.InvariantCulture, out var v) ? v : def;

        /// <summary>
        /// Text that fails to parse gives 0m.
        /// </summary>
        public static decimal ToDecimal(this string str) => str.TryToDecimal(out var v) ? v : 0m;

        /// <summary>
        /// NumberStyles.Number allows group separators and AllowExponent allows exponents:
        /// "1,234.5" gives 1234.5 and "1e3" gives 1000.
        /// </summary>
        public static bool TryToDecimal(this string str, out decimal value)
            => decimal.TryParse(str, NumberStyles.Number | NumberStyles.AllowExponent, CultureInfo.InvariantCulture, out value);

        /// <summary>正規表現で置き換えます</summary>
        public static string ReplaceByRegex(this string str, string pattern, string replacement) => Regex.Replace(str ?? "", pattern, replacement);

        /// <summary>括ります: "a".AddBracket("{") → "{a}"</summary>
        public static string AddBracket(this string str, string bracket)
        {
            // Opening marks with a matching partner close with it; any other mark closes with
            // itself, so "a".AddBracket("*") gives "*a*".
            string close;
            switch (bracket)
            {
                case "{": close = "}"; break;
                case "(": close = ")"; break;
                case "[": close = "]"; break;
                case "<": close = ">"; break;
                case "「": close = "」"; break;
                default: close = bracket; break;
            }
            return bracket + str + close;
        }

        /// <summary>実数として読めるか</summary>
        public static bool IsDbl(this string str) => double.TryParse(str, NumberStyles.Float, CultureInfo.InvariantCulture, out _);

        /// <summary>
        /// Matching ignores case; a name that matches no member throws instead of returning a
        /// default.
        /// </summary>
        public static TEnum ToEnum<TEnum>(this string str) where TEnum : struct, Enum => (TEnum)Enum.Parse(typeof(TEnum), str, true);

        /// <summary>
        /// Case-insensitive; null or an unknown name returns defaultValue.
        /// </summary>
        public static TEnum ToEnum<TEnum>(this string str, TEnum defaultValue) where TEnum : struct, Enum
            => Enum.TryParse(str, true, out TEnum v) ? v : defaultValue;

        public static bool IsNotEmpty(this string str) => string.IsNullOrEmpty(str).Not();

        public static bool IsNotWhiteSpace(this string str) => string.IsNullOrWhiteSpace(str).Not();

        /// <summary>
        /// Entries that are null, empty or only spaces are dropped, and the rest are returned as a
        /// new list.
        /// </summary>
        public static List<string> RemoveNullOrWhiteSpace(this IEnumerable<string> items) => items.Where(x => x.IsNotWhiteSpace()).ToList();

        /// <summary>
        /// Text that fails to parse, including null, gives TimeSpan.Zero.
        /// </summary>
        public static TimeSpan ToTimeSpan(this string str)
            => TimeSpan.TryParse(str, CultureInfo.InvariantCulture, out var v) ? v : TimeSpan.Zero;

        /// <summary>自然順の比較 ("a2" &lt; "a10")</summary>
        public static int NaturalCompareTo(this string str, string other) => new StringNaturalComparer().Compare(str, other);

        /// <summary>Joins the texts as one CSV line: a text holding ',', '"' or a line break is quoted, '"' doubled.</summary>
        public static string JoinCsvLine(this IEnumerable<string> items)
            => string.Join(",", items.Select(x =>
                (x ?? "").IndexOfAny(new[] { ',', '"', '\r', '\n' }) >= 0 ? "\"" + x.Replace("\"", "\"\"") + "\"" : x ?? ""));

        /// <summary>Splits one CSV line made by JoinCsvLine.</summary>
        public static List<string> SplitCsvLine(this string line)
        {
            // Walks the line one character at a time; a comma ends a field only while the walk is
            // outside quotes. Example: a,"b,""c""" becomes a and b,"c".
            var ret = new List<string>();
            var sb = new StringBuilder();
            bool quoted = false;
            for (int i = 0; i < line.Length; i++)
            {
                var c = line[i];
                if (quoted)
                {
                    if (c == '"')
                    {
                        // A doubled quote inside quotes stands for one literal quote, and the
                        // second quote is skipped; a single quote closes the quoted part.
                        if (i + 1 < line.Length && line[i + 1] == '"') { sb.Append('"'); i++; }
                        else { quoted = false; }
                    }
                    else { sb.Append(c); }
                }
                else if (c == '"') { quoted = true; }
                else if (c == ',') { ret.Add(sb.ToString()); sb.Clear(); }
                else { sb.Append(c); }
            }
            // The field after the last comma is always added, so "a," gives two fields and an
            // empty line gives one empty field.
            ret.Add(sb.ToString());
            return ret;
        }
    }
}
