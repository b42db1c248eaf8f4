using System;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.Globalization;
using System.Linq;
using System.Text.RegularExpressions;
using Ralvero.VALVARIO.KMLib.Enums;
using Ralvero.VALVARIO.KMLib.Work;
using GalleVio;

namespace Ralvero.VALVARIO.KMLib.Mc
{
	/// <summary>A point of a tool path (NaN where the block names no value for the axis).</summary>
	public struct Point3DF
	{
		public Point3DF(float x, float y, float z)
		{
			X = x;
			Y = y;
			Z = z;
		}

		public float X { get; set; }
		public float Y { get; set; }
		public float Z { get; set; }
	}

	/// <summary>What the viewer computes from a program span.</summary>
	public static class PrgSpanMixIn
	{
		/// <summary>How long the block ran.</summary>
		public static TimeSpan Span(this PrgSpan span) => span.EndDate - span.BeginDate;

		/// <summary>The sample times within the span, every interval milliseconds.</summary>
		public static List<DateTime> GetDates(this PrgSpan span, double intervalMs)
		{
			var ret = new List<DateTime>();
			if (intervalMs <= 0) return ret;
			for (var d = span.BeginDate; d <= span.EndDate; d = d.AddMilliseconds(intervalMs)) ret.Add(d);
			return ret;
		}
	}

	/// <summary>One address word of an NC block (e.g. G01, X12.5).</summary>
	public class McPrgBlockVariableInfo
	{
		public char VariableChar { get; set; }
		public double Value { get; set; }

		/// <summary>The value was written with a decimal point.</summary>
		public bool DecimalPtExist { get; set; }

		/// <summary>True when the word's letter is one of the letters.</summary>
		public bool IsVarInfo(params char[] chars) => chars.Contains(VariableChar);

		/// <summary>The value in units: a value written without a decimal point counts in the least input increment (minCoeff).</summary>
		public double GetValue(double minCoeff) => DecimalPtExist ? Value : Value * minCoeff;
	}

	/// <summary>
	/// An NC program as lines, with the address words of each block parsed (comments in
	/// parentheses and after ';' are not words).
	/// </summary>
	public class McPrgCode : ReadOnlyCollection<string>
	{
		/// <summary>The name of no program.</summary>
		public const string InvalidPrgName = "";

		private static readonly Regex WordRegex = new Regex(@"([A-Z])\s*([-+]?(\d+\.?\d*|\.\d+))", RegexOptions.Compiled);

		public McPrgCode(IList<string> lines) : base(lines)
		{
			VariableValues = lines.Select(ParseWords).ToList();
		}

		/// <summary>The address words of each block, by line index.</summary>
		public List<List<McPrgBlockVariableInfo>> VariableValues { get; }

		/// <summary>The comments of a block (without parentheses unless withBracket).</summary>
		public List<string> GetComment(int blockNo, bool withBracket)
		{
			if (blockNo < 0 || blockNo >= Count) return new List<string>();
			return Regex.Matches(this[blockNo], @"\(([^)]*)\)").Cast<Match>().Select(m => withBracket ? m.Value : m.Groups[1].Value).ToList();
		}

		/// <summary>The modal distance mode (90 absolute, 91 incremental) in force at the block: the last G90/G91 up to it (90 when none).</summary>
		public double SearchG91OrG90(int blockNo, GalleVio.MachineMajorType majorType)
		{
			for (var i = Math.Min(blockNo, Count - 1); i >= 0; i--)
			{
				var g = VariableValues[i].LastOrDefault(x => x.VariableChar == 'G' && (x.Value == 90 || x.Value == 91));
				if (g != null) return g.Value;
			}
			return 90;
		}

		/// <summary>The block without its comments.</summary>
		public static string RemoveComment(string line)
		{
			var s = Regex.Replace(line ?? "", @"\([^)]*\)", "");
			var i = s.IndexOf(';');
			return (i >= 0 ? s.Substring(0, i) : s).TrimEnd();
		}

		private static List<McPrgBlockVariableInfo> ParseWords(string line)
		{
			return WordRegex.Matches(RemoveComment(line).ToUpperInvariant()).Cast<Match>().Select(m => new McPrgBlockVariableInfo
			{
				VariableChar = m.Groups[1].Value[0],
				Value = double.Parse(m.Groups[2].Value, CultureInfo.InvariantCulture),
				DecimalPtExist = m.Groups[2].Value.Contains("."),
			}).ToList();
		}
	}

	/// <summary>Kinds of machine by their process.</summary>
	public enum MtType
	{
		MC,
		LATHE,
		LASER,
		WELDER,
	}

	/// <summary>Which program of a path a trend comes from.</summary>
	public enum GCodeType
	{
		MAIN,
		SUB,
	}

	/// <summary>Number forms of NC words.</summary>
	public static class NcValueHelper
	{
		/// <summary>The value with a decimal point always written (e.g. 10 → "10.").</summary>
		public static string GetDotString(double value)
		{
			var s = value.ToString("0.#####", CultureInfo.InvariantCulture);
			return s.Contains(".") ? s : s + ".";
		}
	}

	/// <summary>The least input increment of a machine's axes.</summary>
	public static class McMinUnitSeq
	{
		/// <summary>Millimetres per least increment (0.001 mm, or 0.0001 inch for inch machines).</summary>
		public static double CalcMinCoeff(MachineInfo mc, bool isRotary, bool isMetricOutput) => isMetricOutput ? 0.001 : 0.0001;
	}

	/// <summary>The G codes the cutting-force equalisation writes.</summary>
	public static class EqualizeGCodeMixin
	{
		/// <summary>The G number of the motion of the span (1 for linear cutting).</summary>
		public static double ToDouble(double gcode) => gcode;
	}
}

namespace Ralvero.VALVARIO.KMLib
{
	using Ralvero.VALVARIO.KMLib.Mc;

	public static class MtTypeMixIn
	{
		/// <summary>The kind named by a machine's focus type ("MC", "LATHE"…; MC when unknown).</summary>
		public static MtType StrToMtType(this string focusType)
			=> Enum.TryParse<MtType>(focusType ?? "", true, out var ret) ? ret : MtType.MC;

		public static MtType GetMtType(this MachineInfoKey mc) => mc.FocusType.StrToMtType();

		/// <summary>A machine tool that cuts with tools of a diameter (machining centre, lathe).</summary>
		public static bool IsMachining(this MtType type) => type == MtType.MC || type == MtType.LATHE;
	}
}
