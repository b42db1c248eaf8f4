using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using Ralvero.Common.Data;
using Ralvero.VALVARIO.KMLib.Mc.PrgCommentInfos;

namespace Ralvero.VALVARIO.KMLib.Work
{
	/// <summary>The settings of one equalisation condition the result was made with.</summary>
	public interface ILoadEqualizeCondition
	{
		CutResultTrendInfo TargetLoad { get; }
		double MaxFeedRateValue { get; }
	}

	/// <summary>
	/// The result of equalising the cutting load of program spans: the rewritten programs (by
	/// program name, line by line) and the load trends before and after.
	/// </summary>
	public class LoadEqualizeResult
	{
		public ILoadEqualizeCondition Config { get; set; }

		/// <summary>The programs as rewritten, by program name.</summary>
		public Dictionary<string, List<string>> Prg { get; } = new Dictionary<string, List<string>>();

		/// <summary>The load trends the equalisation was computed from.</summary>
		public Dictionary<CutResultTrendInfo, List<float>> CutForce { get; } = new Dictionary<CutResultTrendInfo, List<float>>();

		/// <summary>The expected load after the rewrite, by trend.</summary>
		public Dictionary<CutResultTrendInfo, List<float>> AftForce { get; } = new Dictionary<CutResultTrendInfo, List<float>>();

		/// <summary>Blocks whose feed rate reached the upper limit.</summary>
		public List<string> MaxFeedRateBlocks { get; } = new List<string>();

		/// <summary>Blocks whose path could not be equalised.</summary>
		public List<string> AbnormalBlocks { get; } = new List<string>();

		public List<float> GetRawTrends(CutResultTrendInfo info, PathResult path) => path.GetTrend(info);

		public List<float> GetAftTrends(CutResultTrendInfo info, PathResult path)
			=> AftForce.FirstOrDefault(x => x.Key.TrendType == info.TrendType).Value ?? path.GetTrend(info);

		public void MaxFeedRateCheck(LoadEqualizeOutInfo info) => info.Warning.AddRange(MaxFeedRateBlocks);

		public void AbnormalPathCheck(LoadEqualizeOutInfo info) => info.Error.AddRange(AbnormalBlocks);

		/// <summary>The conditions whose results rewrite programs (condition numbers).</summary>
		public static List<int> UseConditionNo(Dictionary<int, LoadEqualizeResult> results)
			=> results?.Where(x => x.Key > 0 && x.Value != null && x.Value.Prg.Count > 0).Select(x => x.Key).OrderBy(x => x).ToList() ?? new List<int>();

		/// <summary>Programs that several conditions rewrite (program name → condition numbers).</summary>
		public static Dictionary<string, List<int>> ConflictConditions(Dictionary<int, LoadEqualizeResult> results)
			=> results.Where(x => x.Key > 0 && x.Value != null)
				.SelectMany(x => x.Value.Prg.Keys.Select(p => (p, x.Key)))
				.GroupBy(x => x.p).Where(g => g.Count() > 1)
				.ToDictionary(g => g.Key, g => g.Select(x => x.Key).ToList());

		/// <summary>One result with the programs of all conditions (a later condition wins a shared program).</summary>
		public static LoadEqualizeResult Merge(Dictionary<int, LoadEqualizeResult> results, PathResult path, IDateTimeRange range)
		{
			var ret = new LoadEqualizeResult();
			foreach (var kv in results.Where(x => x.Key > 0 && x.Value != null).OrderBy(x => x.Key))
			{
				ret.Config ??= kv.Value.Config;
				foreach (var p in kv.Value.Prg) ret.Prg[p.Key] = p.Value.ToList();
				foreach (var c in kv.Value.CutForce) ret.CutForce[c.Key] = c.Value;
				foreach (var a in kv.Value.AftForce) ret.AftForce[a.Key] = a.Value;
				ret.MaxFeedRateBlocks.AddRange(kv.Value.MaxFeedRateBlocks);
				ret.AbnormalBlocks.AddRange(kv.Value.AbnormalBlocks);
			}
			return ret;
		}

		/// <summary>Writes the rewritten programs into the folder (one file per program).</summary>
		public void OutputProgramCodes(string dir, ICutResult result, OutPgCommentInfo comment)
		{
			Directory.CreateDirectory(dir);
			foreach (var p in Prg)
			{
				var lines = new List<string>();
				if (comment != null && string.IsNullOrEmpty(comment.Comment) == false) lines.Add("(" + comment.Comment + ")");
				lines.AddRange(p.Value);
				File.WriteAllLines(Path.Combine(dir, p.Key), lines);
			}
		}
	}
}
