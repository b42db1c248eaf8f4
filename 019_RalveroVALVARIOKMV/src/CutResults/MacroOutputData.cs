using System;
using System.Collections.Generic;
using System.Linq;
using Ralvero.VALVARIO.KMV.CutResults.ForMacro;

namespace Ralvero.VALVARIO.KMV.CutResults
{
	/// <summary>
	/// What the cutting-conditions and Pareto sheets show: the rows of the cut-result sheet joined into
	/// states (same program, tool, F, S, G and B in a row), and the times of each tool.
	/// </summary>
	public class MacroOutputData
	{
		internal List<CalcData> CalcSheetData { get; } = new List<CalcData>();
		internal List<ParetoData> ParetoSheetData { get; } = new List<ParetoData>();

		public double TotalProcessTime => CalcSheetData.Sum(x => x.CuttingTime);
		public double TotalRapidFeedTime => CalcSheetData.Sum(x => x.FeedTime);
		public double TotalATCTime => CalcSheetData.Sum(x => x.AtcApcTime);
		public double AllTotalTime => TotalProcessTime + TotalRapidFeedTime + TotalATCTime;

		/// <summary>
		/// Joins consecutive rows of the same state (a null row ends the data). The sample time is the time
		/// between the first two rows (column 0 holds the time).
		/// </summary>
		internal void PrepareCalcSheetData(List<object[]> rows, CutResultHeaderNos nos, Dictionary<string, ToolInfo> toolInfos, bool forOmMfg)
		{
			var interval = 1d;
			var dates = rows.Where(x => x != null && x.Length > 0 && x[0] is DateTime).Take(2).Select(x => (DateTime)x[0]).ToList();
			if (dates.Count == 2 && dates[1] > dates[0]) interval = (dates[1] - dates[0]).TotalSeconds;

			MacroStateParam current = null;
			foreach (var row in rows)
			{
				var param = row == null ? null : MacroStateParam.FromRow(row, nos, interval);
				if (param != null && param.SameState(current))
				{
					CalcSheetData.Last().AddCount(param);
					continue;
				}
				if (param == null) break;
				var tool = toolInfos.TryGetValue(param.ToolNo, out var t) ? t : new ToolInfo { No = param.ToolNo };
				CalcSheetData.Add(new CalcData(param, tool, forOmMfg));
				current = param;
			}
		}

		/// <summary>The times of each tool, longest first, with the running share of the whole.</summary>
		internal void PrepareParetoSheet(Dictionary<string, ToolInfo> toolInfos)
		{
			var all = AllTotalTime;
			var acc = 0d;
			foreach (var g in CalcSheetData.GroupBy(x => x.Tool.No).Select(g => new ParetoData
			         {
				         Tool = g.First().Tool,
				         CuttingTime = g.Sum(x => x.CuttingTime),
				         FeedTime = g.Sum(x => x.FeedTime),
				         AtcApcTime = g.Sum(x => x.AtcApcTime),
			         }).OrderByDescending(x => x.TotalTime))
			{
				acc += g.TotalTime;
				g.AccumuratedTimePercentage = all > 0 ? acc / all : 0;
				ParetoSheetData.Add(g);
			}
		}

		/// <summary>The times of one tool.</summary>
		internal class ParetoData
		{
			public ToolInfo Tool { get; set; }
			public double CuttingTime { get; set; }
			public double FeedTime { get; set; }
			public double AtcApcTime { get; set; }
			public double TotalTime => CuttingTime + FeedTime + AtcApcTime;
			public double AccumuratedTimePercentage { get; set; }
		}
	}
}
