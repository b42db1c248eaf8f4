using System;
using System.Collections.Generic;
using System.Globalization;
using System.Linq;
using Ralvero.VALVARIO.KMLib;
using Ralvero.VALVARIO.KMV.CutResults.ForMacro;

namespace Ralvero.VALVARIO.KMV.CutResults
{
	/// <summary>
	/// The state of one row of the cut-result sheet as the cutting-conditions sheet counts it: program, tool,
	/// modal F/S/G, B axis, and whether the row is cutting, rapid feed or tool change (ATC/APC and other).
	/// </summary>
	public class MacroStateParam
	{
		private static Dictionary<string, OperationType> typesByName;

		public string ToolNo { get; set; } = "";
		public string PRGNo { get; set; } = "";
		public double RpmNum { get; set; }
		public double FeedSpeed { get; set; }
		public double BAxis { get; set; }
		public double GCode { get; set; }
		public int ProcessCount { get; set; }
		public int RapidFeedCount { get; set; }
		public int ATCCount { get; set; }
		public double DataIntervalSec { get; set; }

		/// <summary>Whether the other row is the same state (its counts add to this one's).</summary>
		public bool SameState(MacroStateParam other)
			=> other != null && other.ToolNo == ToolNo && other.PRGNo == PRGNo && other.RpmNum.Equals(RpmNum)
			   && other.FeedSpeed.Equals(FeedSpeed) && other.BAxis.Equals(BAxis) && other.GCode.Equals(GCode);

		internal static MacroStateParam FromRow(object[] row, CutResultHeaderNos nos, double dataIntervalSec)
		{
			var type = ToOperationType(Cell(row, nos.Operation));
			var ret = new MacroStateParam
			{
				ToolNo = Cell(row, nos.Tool),
				PRGNo = Cell(row, nos.PRG),
				RpmNum = Number(row, nos.ModalS),
				FeedSpeed = Number(row, nos.ModalF),
				BAxis = Number(row, nos.AxisB),
				GCode = Number(row, nos.ModalG),
				DataIntervalSec = dataIntervalSec,
			};
			if (type == OperationType.Cut) ret.ProcessCount = 1;
			else if (type == OperationType.FastFeed) ret.RapidFeedCount = 1;
			else if (type.IsPrgExec(true)) ret.ATCCount = 1;
			return ret;
		}

		private static string Cell(object[] row, int index) => index >= 0 && index < row.Length ? row[index]?.ToString() ?? "" : "";

		private static double Number(object[] row, int index)
		{
			var v = index >= 0 && index < row.Length ? row[index] : null;
			if (v is double d) return double.IsNaN(d) ? 0 : d;
			if (v is float f) return float.IsNaN(f) ? 0 : f;
			return double.TryParse(v?.ToString(), NumberStyles.Float, CultureInfo.InvariantCulture, out var r) ? r : 0;
		}

		/// <summary>The operation state of a row (its name as the sheet writes it).</summary>
		private static OperationType ToOperationType(string name)
		{
			if (typesByName == null)
			{
				var dic = new Dictionary<string, OperationType>();
				foreach (OperationType t in Enum.GetValues(typeof(OperationType)))
				{
					dic[t.ToString()] = t;
					var local = CutResultExcel.OperationName(t);
					if (dic.ContainsKey(local) == false) dic[local] = t;
				}
				typesByName = dic;
			}
			return typesByName.TryGetValue(name ?? "", out var ret) ? ret : OperationType.None;
		}
	}
}
