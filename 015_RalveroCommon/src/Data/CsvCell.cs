/*
 * A position in a Csv, given as a row and a column, that reads its value and moves or searches
 * relative to itself. These calls return new cells rather than changing the current one. Reads go
 * through Csv.Get, so a position outside the table reads as an empty string instead of throwing.
 */
using System.Linq;

namespace Ralvero.Common.Data
{
	public class CsvCell
	{
		#region Property

		private Csv Csv { get; }
		public int Row { get; }
		public int Col { get; }

		#endregion

		#region Construct

		public CsvCell(Csv csv, int row, int col)
		{
			this.Csv = csv;
			this.Row = row;
			this.Col = col;
		}

		#endregion

		#region Operations

		public string Value => this.Csv.Get(this.Row, this.Col);

		public CsvCell Offset(int offsetRow, int offsetCol) => new(this.Csv, this.Row + offsetRow, this.Col + offsetCol);
		public CsvCell OffsetRow(int offsetRow) => this.Offset(offsetRow, 0);
		public CsvCell OffsetCol(int offsetCol) => this.Offset(0, offsetCol);

		public CsvCell FindRowOrNull(string value, bool emptyBreak = false)
		{
			// The search includes the starting row and goes down; with emptyBreak it stops at the
			// first empty cell, and a missing cell reads as empty.
			for (var row = this.Row; row < this.Csv.Count; row++)
			{
				var findValue = this.Csv.Get(row, this.Col);
				if (findValue.Equals(value))
				{
					return new CsvCell(this.Csv, row, this.Col);
				}
				else if (emptyBreak && findValue.IsNullOrEmpty())
				{
					break;
				}
			}
			return null;
		}

		public CsvCell FindColOrNull(string value, bool emptyBreak = false)
		{
			// This row must exist in the table, because its length is read directly.
			var count = this.Csv[this.Row].Count;
			for (var col = this.Col; col < count; col++)
			{
				var findValue = this.Csv.Get(this.Row, col);
				if (findValue.Equals(value))
				{
					return new CsvCell(this.Csv, this.Row, col);
				}
				else if (emptyBreak && findValue.IsNullOrEmpty())
				{
					break;
				}
			}
			return null;
		}

		public CsvCell FindRow(string value, bool emptyBreak = false)
		{
			var cell = this.FindRowOrNull(value, emptyBreak);
			if (cell == null) { Err.Common.ThrowException(ResStr(1).FormatStr(value)); }
			return cell;
		}
		public CsvCell FindCol(string value, bool emptyBreak = false)
		{
			var cell = this.FindColOrNull(value, emptyBreak);
			if (cell == null) { Err.Common.ThrowException(ResStr(2).FormatStr(value)); }
			return cell;
		}

		public CsvCell FindRowNextEmpty()
		{
			var count = this.Csv.Count;
			for (var row = this.Row; row < count; row++)
			{
				var findValue = this.Csv.Get(row, this.Col);
				if (findValue.IsNullOrEmpty())
				{
					// Returns the cell just above the first empty one: values a, b and then empty
					// from row 0 give row 1. An empty starting cell gives Row − 1, and a column
					// with no empty cell gives the last row.
					return new CsvCell(this.Csv, row - 1, this.Col);
				}
			}
			return new CsvCell(this.Csv, count - 1, this.Col);
		}

		public System.Collections.Generic.List<CsvCell> GetRowCells(int count) => count.Times().Select(x => new CsvCell(this.Csv, this.Row + x, this.Col)).ToList();

		#endregion

		#region Res

		private static string ResStr(int no) => Program.ResStr.Get("Csv", no);

		#endregion
	}
}
