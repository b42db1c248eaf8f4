/*
 * Looks up localized strings by a section, a subsection and a language code, joined with
 * underscores into a key such as "Menu_3_JP". Values come first from a comma-separated text file
 * beside the executable and otherwise from the ResourceManager. A missing language falls back to
 * English, and then to an empty string. Text of the form {section_subsection} is replaced by the
 * referenced entry in the same language, expanded recursively with a guard against cycles. The
 * constructor pre-expands each three-part key, and Get finally applies the caller's plain
 * substring replacements.
 */
using Ralvero.Common.Data;
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Resources;
using System.Text;
using System.Text.RegularExpressions;

namespace Ralvero.Common
{
    /// <summary>
    /// 文字列リソース 取得クラス
    /// </summary>
    public class ResString
    {
		/// <summary>"JP":日本語</summary>
		public const string Japanese = "JP";
		/// <summary>"EN":英語</summary>
		public const string English = "EN";
		/// <summary>
		/// Language used by Get and the static helpers when none is given; as a static field it is
		/// shared by every instance.
		/// </summary>
		public static string Language = Japanese;

		private ResourceManager _Res
		{
			get;
		}
		/// <summary>
		/// Maps each key to its text. File entries are overwritten with their expanded form, and
		/// resource lookups are stored here too, null results included.
		/// </summary>
		private Dictionary<string, string> Strs
		{
			get;
		}
		/// <summary>
		/// Matches a reference such as {Menu_3}. Group 2 is the section and group 4 the subsection,
		/// and neither may contain an underscore, colon or brace.
		/// </summary>
		private static Regex RefRegex { get; } = new System.Text.RegularExpressions.Regex(@"({)([^_:\{\}]*)(_)([^_:\{\}]*)(})", RegexOptions.Compiled);

		/// <summary>Keys whose references are being expanded at the moment.</summary>
		private HashSet<string> Resolving { get; } = new HashSet<string>();

		/// <summary>置き換える文字列</summary>
		private Dictionary<string, string> ReplaceStrings
		{
			get; set;
		} = new Dictionary<string, string>();

		/// <summary>
		/// Loads the table from the file named after Program.ProductName with ".string.txt", in the
		/// executable's folder.
		/// </summary>
		public ResString(ResourceManager res) : this(res, Program.ProductName + ".string.txt")
		{
		}

		public ResString(ResourceManager res, string fileName) : this(res, ReadFile(fileName))
		{
		}

		/// <summary>
		/// Expands each key that splits into exactly three parts, so later lookups return stored
		/// text without parsing it again. Keys with more or fewer underscores stay as written.
		/// </summary>
		internal ResString(ResourceManager res, Dictionary<string, string> strs)
		{
			_Res = res;
			Strs = strs;
			// Takes a snapshot of the keys, because GetStr can add keys to Strs while this loop
			// runs, and enumerating the live key collection would then throw.
			foreach (var str in Strs.Keys.ToList())
			{
				var ary = str.Split(new[] { '_' });
				if (ary.Length == 3)
				{
                    // The true flag forces expansion even though the file value is non-empty. The
                    // language part of the key becomes the language used for nested references.
                    GetStr(ary[0], ary[1], ary[2], true);
				}
			}
		}

		/// <summary>
		/// 文字列テーブルから文字列を取得する
		/// </summary>
		/// <param name="section">セクション</param>
		/// <param name="no">番号</param>
		/// <returns>文字列</returns>
		public string Get(string section, int no)
		{
			return Replace(GetStr(section, no.ToString(), Language, false));
		}

		/// <summary>
		/// 文字列テーブルから文字列を取得する
		/// </summary>
		/// <param name="section">セクション</param>
		/// <param name="no">番号</param>
		/// <param name="language">言語</param>
		/// <returns>文字列</returns>
		public string Get(string section, int no, string language)
		{
			return Replace(GetStr(section, no.ToString(), language, false));
		}

		/// <summary>
		/// 文字列テーブルから文字列を取得する
		/// </summary>
		/// <param name="section">セクション</param>
		/// <param name="no">番号</param>
		/// <returns>文字列</returns>
		public static string GetStr(string section, int no)
		{
			// A static shortcut through the application's shared instance Program.ResStr and its
			// current Language.
			return Program.ResStr.Get(section, no);
		}

		/// <summary>
		/// 文字列テーブルから文字列を取得する
		/// </summary>
		/// <param name="section">セクション</param>
		/// <param name="subSection">サブセクション</param>
		/// <param name="language">言語</param>
        /// <param name="alwaysReplaceRef"><paramref name="section"/>_<paramref name="subSection"/>_<paramref name="language"/>を常に置き換えるか。trueなら置き換える</param>
		/// <returns>文字列</returns>
		private string GetStr(string section, string subSection, string language, bool alwaysReplaceRef)
		{
			// Tries the requested language first, then English. A null from either means there is
			// no text, or that the key is still being expanded. Example: if Menu_3_JP is absent
			// from the file and the resources and Menu_3_EN is "Open", the result is "Open"; if
			// both are absent, it is "".
			string str = GetStrInner(section, subSection, language, alwaysReplaceRef);
			if (str != null)
			{
				return str;
			}
			str = GetStrInner(section, subSection, English, alwaysReplaceRef);
			if (str != null)
			{
				return str;
			}
			return "";
		}


		/// <summary>
		/// 文字列テーブルから文字列を取得する
		/// </summary>
		/// <param name="section">セクション</param>
		/// <param name="subSection">サブセクション</param>
		/// <param name="lang">言語</param>
		/// <param name="alwaysReplaceRef"><paramref name="section"/>_<paramref name="subSection"/>_<paramref name="lang"/>を常に置き換えるか。trueなら置き換える</param>
		/// <returns>文字列</returns>
		private string GetStrInner(string section, string subSection, string lang, bool alwaysReplaceRef)
        {
            var key = section + "_" + subSection + "_" + lang;
            // The lock is re-entrant, so the nested GetStr calls made by ReplaceRef on the same
            // thread pass it. It also guards Strs and Resolving.
            lock (this)
            {
                // The key is already being expanded higher up this call chain, so returning null
                // ends the cycle and sends the caller to its fallback.
                if (Resolving.Contains(key))
                {
                    return null;
                }
                string str = Strs.ValueOrDefault(key);
                // Normal lookups return a non-empty stored value as it is, since the constructor
                // or an earlier call already stored it expanded.
                if (alwaysReplaceRef.Not())
                {
                    if(str.IsNullOrEmpty().Not())
                    {
                        return str;
                    }
                }
                // Empty or missing text falls back to the ResourceManager under the same key.
                if (str.IsNullOrEmpty())
                {
                    str = _Res.GetString(key);
                }
                // The key is marked before expansion and unmarked in finally, so an exception
                // inside ReplaceRef cannot leave the key blocked for later lookups.
                Resolving.Add(key);
                try
                {
                    str = ReplaceRef(str, lang, alwaysReplaceRef);
                }
                finally
                {
                    Resolving.Remove(key);
                }
                // Stores the expanded text, so the next normal lookup skips expansion.
                Strs[key] = str;
                return str;
            }
		}

		private string ReplaceRef(string src, string lang, bool alwaysReplaceRef)
		{
			// Null, empty or blank text has nothing to expand and is returned unchanged, which
			// also passes a null from the resources through.
			if (src.IsNullOrWhiteSpace())
			{
				return src;
			}
			// Replaces one reference per pass and searches again, so nested references expand. A
			// reference back to an entry still being expanded gets its fallback text.
			while (true)
			{
				var match = RefRegex.Match(src);
				if (match.Success.Not())
				{
					return src;
				}
				var section = match.Groups[2].Value;
				var subSection = match.Groups[4].Value;
                // Nested entries use the same language and flag as the outer one. After a fallback
                // to English, references inside the English text are also resolved in English.
                var newStr = GetStr(section, subSection, lang, alwaysReplaceRef);
                // A count of 1 replaces only the first match, which is the one just resolved. The
                // evaluator lambda keeps any $ in the text from being read as a substitution
                // pattern.
                src = RefRegex.Replace(src, m => newStr, 1);
			}
		}

		/// <summary>
		/// 文字列リソース取得
		/// </summary>
		/// <param name="no">文字列番号</param>
		private static string ResStr(int no)
		{
			// Reads entries of the ResString section in the current Language, numbered 1 for
			// FontName and 2 for FixFontName.
			return GetStr("ResString", no);
		}

		/// <summary>
		/// フォント名
		/// </summary>
		public static string FontName
		{
			get { return ResStr(1); }
		}

		/// <summary>
		/// 固定文字列用フォント名
		/// </summary>
		public static string FixFontName
		{
			get { return ResStr(2); }
		}

		/// <summary>
		/// 置き換えリストをクリアします
		/// </summary>
		public void ClearReplaceStrings()
		{
			ReplaceStrings = new Dictionary<string, string>();
		}

		/// <summary>
		/// 置き換え文字列を追加する
		/// </summary>
		/// <param name="src">置き換え元文字列</param>
		/// <param name="dest">置き換え先文字列</param>
		public void AddReplaceString(string src, string dest)
		{
			// Remove then Add lets a repeated source overwrite its earlier target instead of
			// throwing on a duplicate key.
			if (ReplaceStrings.ContainsKey(src))
			{
				ReplaceStrings.Remove(src);
			}
			ReplaceStrings.Add(src, dest);
		}

		/// <summary>
		/// 指定した文字列を置き換えます
		/// </summary>
		/// <param name="str">置き換え元文字列</param>
		/// <returns>置き換え結果文字列</returns>
		public string Replace(string str)
		{
			string s = str;
			// Pairs are applied in sequence, so text produced by one pair can be changed again by
			// a later pair.
			foreach (var kv in ReplaceStrings)
			{
				s = s.Replace(kv.Key, kv.Value);
			}
			return s;
		}

		/// <summary>
		/// Returns an empty table when the file is missing or when reading fails; a failure is
		/// logged.
		/// </summary>
		private static Dictionary<string, string> ReadFile(string fileName)
		{
			using (var disposableManager = new DisposableManager())
			{
				try
				{
					var strs = new Dictionary<string, string>();
					var path = Path.GetDirectoryName(Program.ExecutablePath) + Path.DirectorySeparatorChar + fileName;
					if (File.Exists(path).Not())
					{
						return strs;
					}
					// The encoding is UTF-8 unless the first line, read as Shift-JIS, contains
					// SHIFT-JIS in any letter case. An empty file makes ReadLine return null,
					// which ends in the catch with an empty table.
					var encoding = Encoding.UTF8;
					{
						var reader = disposableManager.Add(new StreamReader(new FileStream(path, FileMode.Open, FileAccess.Read), SJis.Encoding));
						if (reader.ReadLine().ToUpper().Contains("SHIFT-JIS"))
						{
							encoding = SJis.Encoding;
						}
						reader.Dispose();
					}

					foreach (var temp in File.ReadAllLines(path, encoding))
					{
						// Only the first comma separates key from value, so values may contain
						// commas. Lines with no comma, the marker line among them, are ignored,
						// and a repeated key keeps its first value.
						int idx = temp.IndexOf(',');
						if (idx >= 0)
						{
							var key = temp.Left(idx);
							if (strs.ContainsKey(key).Not())
							{
								var val = temp.Mid(idx + 1);
								// Turns the two-character escapes \r, \n and \t into control
								// characters, so a value can span lines in this one-line-per-entry
								// format.
								val = val.Replace(@"\r", "\r");
								val = val.Replace(@"\n", "\n");
								val = val.Replace(@"\t", "\t");
								strs.Add(key, val);
							}
						}
					}
					return strs;
				}
				catch (Exception ex)
				{
					Log.Add(ex);
					return new Dictionary<string, string>();
				}
			}
		}
	}
}
