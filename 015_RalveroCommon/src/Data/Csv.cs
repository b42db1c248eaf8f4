/*
 * An in-memory table of string rows that is read from and written to delimited text. Text is split
 * on NewLine into rows, and each row is split on Separator, either plainly or honouring
 * double-quote brackets according to BracketMode; Join reverses this with the same settings. Read
 * and Write return false after handing the exception to Err.Common.SetErr, unless
 * ExceptionThrowEnabled lets it propagate. Set grows the table as needed, while Get and
 * ContainsIndex read without throwing.
 */
using System;
using System.Collections.Concurrent;
using System.Collections.Generic;
using System.Linq;
using System.Text;
using System.IO;

namespace Ralvero.Common.Data
{
	public class Csv : List<List<string>>
	{
		#region Propeties

		public Encoding Encoding { get; set; }
		public string Separator = ",";
		public string NewLine = "\r\n";
		public CsvBracketMode BracketMode { get; set; }

		private readonly char Bracket = '\"';

		/// <summary>
		/// 例外スローの有効/無効
		/// </summary>
		public bool ExceptionThrowEnabled { get; set; }

		#endregion

		#region Construct

		public Csv()
		{
			Program.Init();

			// Files use SJis.Encoding unless Encoding is changed before Read or Write.
			this.Encoding = SJis.Encoding;
		}
		public Csv(Csv src) : this()	{ CopyFrom(src); }

		#endregion

		#region Read-Write

		public bool Read(FileInfo file) => Read(file.FullName);

		public bool Read(string path)
		{
			try
			{
				Clear();
				// Earlier rows are cleared first; the text is split on the exact NewLine string,
				// so a file ending in NewLine adds a last row holding one empty field.
				foreach (var line in File.ReadAllText(path, this.Encoding).Split(new[] { this.NewLine }, StringSplitOptions.None).ToList())
				{
					this.SplitAndAdd(line);
				}

				return true;
			}
			catch (Exception ex)
			{
				if (ExceptionThrowEnabled) { throw; }
				Err.Common.SetErr(ex);
				return false;
			}
		}

		public bool Write(FileInfo file, bool append = false) => Write(file.FullName, append);

		public bool Write(string path, bool append = false)
		{
			try
			{
				// NewLine is written first so that the appended rows start on a line of their own.
				if (append) { File.AppendAllText(path, this.NewLine + this.Join(), this.Encoding); }
				else { File.WriteAllText(path, this.Join(), this.Encoding); }
				return true;
			}
			catch (Exception ex)
			{
				if (ExceptionThrowEnabled) { throw; }
				Err.Common.SetErr(ex);
				return false;
			}
		}

		#endregion

		#region Join-Split

		public string Join()
		{
			var lines = new List<string>();
			foreach (var fields in this)
			{
				lines.Add(this.Join(fields));
			}
			return string.Join(this.NewLine, lines.ToArray());
		}

		public List<string> Add() { var line = new List<string>(); Add(line); return line; }
		public List<string> Add(params string[] cols) { var line = new List<string>(cols); Add(line); return line; }
		public List<string> Add(params object[] cols)
		{
			if (cols.Length == 1)
			{
				// A lone List<string> is stored as the row itself, not copied, so later changes
				// show in both.
				var list = cols[0] as List<string>;
				if (list != null) { base.Add(list); return list; }
			}
			var line = new List<string>(cols.Select(x => x?.ToString() ?? ""));
			base.Add(line);
			return line;
		}

		public IList<string> ToStrings()
		{
			var lines = new List<string>();
			foreach (var fields in this)
			{
				lines.Add(this.Join(fields));
			}
			return lines;
		}

		public byte[] ToBytes() => this.ToStrings().JoinStr(this.NewLine).EncodeToBytes(this.Encoding);

		private string Join(List<string> fields)
		{
			switch (this.BracketMode)
			{
				case CsvBracketMode.Nothing: return string.Join(this.Separator, fields);
				default: return this.JoinForBracket(fields);
			}
		}

		private string JoinForBracket(List<string> fields)
		{
			var f = new List<string>();
			var b = this.Bracket.ToString();
			foreach (var it in fields)
			{
				var str = it ?? "";
				var flag = true;
				// Mix quotes only fields that hold a quote or the separator; any other mode except
				// Nothing quotes every field. Inner quotes are doubled, so say "hi" is written as
				// "say ""hi""".
				if (this.BracketMode == CsvBracketMode.Mix)
				{
					flag = str.Contains(this.Bracket) || str.Contains(this.Separator);
				}
				if (flag)
				{
					str = str.Replace(b, b + b);
					f.Add(b + str + b);
				}
				else
				{
					f.Add(str);
				}
			}
			return string.Join(this.Separator, f);
		}

		public void FromStrings(IList<string> lines)
		{
			Clear();
			foreach (var line in lines)
			{
				this.SplitAndAdd(line);
			}
		}

		private void SplitAndAdd(string line)
		{
			switch (this.BracketMode)
			{
				default: Add(this.SplitForBracket(line).ToArray()); break;
				case CsvBracketMode.Nothing: Add(line.Split(new[] { this.Separator }, StringSplitOptions.None)); break;
			}
		}

		private List<string> SplitForBracket(string line)
		{
			var f = new List<string>();
			var sb = new StringBuilder();

			var inBracket = false;
			var skipNext = false;
			// A quote at the line start or right after a separator opens a bracket, a doubled
			// quote inside it yields one quote, and a lone quote closes it; separators inside a
			// bracket are kept. For example, a,"b,c","d""e" gives a | b,c | d"e. Only the first
			// character of Separator is tested.
			for (var i = 0; i < line.Length; i++)
			{
				if (skipNext) { skipNext = false; continue; }

				if (line[i] == this.Bracket)
				{
					if (!inBracket && (i == 0 || line[i - 1] == this.Separator[0]))
					{
						inBracket = true;
						continue;
					}
					else if (inBracket)
					{
						if (i + 1 < line.Length && line[i + 1] == this.Bracket)
						{
							sb.Append(line[i]);
							skipNext = true;
							continue;
						}
						else
						{
							inBracket = false;
						}
					}
					else
					{
						sb.Append(line[i]);
					}
				}
				else if (line[i] == this.Separator[0])
				{
					if (inBracket)
					{
						sb.Append(line[i]);
					}
					else
					{
						f.Add(sb.ToString());
						sb.Clear();
					}
				}
				else
				{
					sb.Append(line[i]);
				}
			}
			// An empty line still yields one empty field.
			f.Add(sb.ToString());

			return f;
		}

		#endregion

		#region Operátion

		/// <summary>
		/// オーバーフロー対応版Set
		/// セルが特大にならないよう注意
		/// row,colを0始まりとし、足りない所を"ref string.Empty"で埋める
		/// </summary>
		public void Set(int row, int col, string str)
		{
			//行を確保
			if (row > this.Count - 1)
			{
				// Set(2, 3, "x") on an empty table adds rows 0 to 2 and gives row 2 four cells,
				// the first three empty.
				this.Resize(row + 1, () => new List<string>());
			}

			//列を確保
			if (col > this[row].Count - 1)
			{
				this[row].Resize(col + 1, "");
			}

			//文字列設定
			this[row][col] = str;
		}

		#endregion

		#region Clone

		public Csv Clone() { var csv = new Csv(); csv.CopyFrom(this); return csv; }
		public void CopyFrom(Csv src)
		{
			this.Clear();
			foreach (var row in src)
			{
				this.Add().CopyFrom(row);
			}

			// The format settings follow the rows; ExceptionThrowEnabled is not copied.
			this.Separator = src.Separator;
			this.NewLine = src.NewLine;
			this.BracketMode = src.BracketMode;
			this.Encoding = src.Encoding;
		}
		#endregion

		#region Util

		public bool ContainsIndex(int row, int col)
		{
			if (this.ContainsIndex(row).Not()) { return false; }
			if (this[row].ContainsIndex(col).Not()) { return false; }
			return true;
		}
		public string Get(int row, int col, string def = "")
		{
			if (this.ContainsIndex(row, col))
			{
				return this[row][col];
			}
			return def;
		}

		public void ReplaceInvalidString(string replacedSeparator, string replacedNewLine)
		{
			for (var i = 0; i < this.Count; i++)
			{
				for (var j = 0; j < this[i].Count; j++)
				{
					// The separator is replaced first, so text put in for it also passes through
					// the newline replacements.
					this[i][j] = this[i][j]
						.Replace(this.Separator, replacedSeparator)
						.ReplaceCRLF(replacedNewLine)
						.Replace(this.NewLine, replacedNewLine)
						;
				}
			}
		}

		#endregion
	}
}
