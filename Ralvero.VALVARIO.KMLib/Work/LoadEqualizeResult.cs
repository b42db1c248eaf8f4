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

	/// <summary>A program as the equalisation rewrote it: its lines before and after.</summary>
	public class LoadEqualizePrg
	{
		public LoadEqualizePrg(List<string> bef, List<string> aft)
		{
			Bef = bef?.ToList() ?? new List<string>();
			Aft = aft?.ToList() ?? new List<string>();
		}

		/// <summary>The lines before the rewrite.</summary>
		public List<string> Bef { get; }

		/// <summary>The lines after the rewrite.</summary>
		public List<string> Aft { get; }

		/// <summary>The lines before, row by row beside <see cref="Aft"/> (as many rows; empty where the program had none).</summary>
		public List<string> GetBeforePgForComparison()
			=> Enumerable.Range(0, Aft.Count).Select(i => i < Bef.Count ? Bef[i] : "").ToList();

		/// <summary>The rows the rewrite changed.</summary>
		public List<int> ChangedLines()
			=> Enumerable.Range(0, Aft.Count).Where(i => i >= Bef.Count || Aft[i] != Bef[i]).ToList();
	}

	/// <summary>
	/// The result of equalising the cutting load of program spans: the rewritten programs (by
	/// program name, line by line) and the load trends before and after.
	/// </summary>
	public class LoadEqualizeResult
	{
		public ILoadEqualizeCondition Config { get; set; }

		/// <summary>The programs as rewritten, by program name.</summary>
		public Dictionary<string, LoadEqualizePrg> Prg { get; } = new Dictionary<string, LoadEqualizePrg>();

		/// <summary>The load trends the equalisation was computed from.</summary>
		public Dictionary<CutResultTrendInfo, List<float>> CutForce { get; } = new Dictionary<CutResultTrendInfo, List<float>>();

		/// <summary>The expected load after the rewrite, by trend.</summary>
		public Dictionary<CutResultTrendInfo, List<float>> AftForce { get; } = new Dictionary<CutResultTrendInfo, List<float>>();

		/// <summary>Blocks whose feed rate reached the upper limit.</summary>
		public List<string> MaxFeedRateBlocks { get; } = new List<string>();

		/// <summary>Blocks whose path could not be equalised.</summary>
		public List<string> AbnormalBlocks { get; } = new List<string>();

		/// <summary>The load before: milliseconds from the run's start and value.</summary>
		public Dictionary<double, double> GetRawTrends(CutResultTrendInfo info, PathResult path) => ToTimeValues(path.GetTrend(info), path.TrendInterval);

		/// <summary>The expected load after (the load before where none was computed).</summary>
		public Dictionary<double, double> GetAftTrends(CutResultTrendInfo info, PathResult path)
			=> ToTimeValues(AftForce.FirstOrDefault(x => x.Key.TrendType == info.TrendType).Value ?? path.GetTrend(info), path.TrendInterval);

		private static Dictionary<double, double> ToTimeValues(List<float> values, double intervalMs)
		{
			var ret = new Dictionary<double, double>();
			for (var i = 0; i < values.Count; i++) ret[i * intervalMs] = values[i];
			return ret;
		}

		public void MaxFeedRateCheck(LoadEqualizeOutInfo info) => info.Warning.AddRange(MaxFeedRateBlocks);

		public void AbnormalPathCheck(LoadEqualizeOutInfo info) => info.Error.AddRange(AbnormalBlocks);

		/// <summary>The conditions whose results rewrite programs (condition numbers).</summary>
		public static List<int> UseConditionNo(Dictionary<int, LoadEqualizeResult> results)
			=> results?.Where(x => x.Key > 0 && x.Value != null && x.Value.Prg.Count > 0).Select(x => x.Key).OrderBy(x => x).ToList() ?? new List<int>();

		/// <summary>
		/// Lines that several conditions rewrite: program name → condition number → the rows (from 0)
		/// it changed that another condition changes too.
		/// </summary>
		public static Dictionary<string, Dictionary<int, List<int>>> ConflictConditions(Dictionary<int, LoadEqualizeResult> results)
		{
			var ret = new Dictionary<string, Dictionary<int, List<int>>>();
			var changes = results.Where(x => x.Key > 0 && x.Value != null)
				.SelectMany(x => x.Value.Prg.Select(p => (prg: p.Key, no: x.Key, lines: p.Value.ChangedLines())))
				.GroupBy(x => x.prg);
			foreach (var g in changes)
			{
				foreach (var c in g)
				{
					var shared = c.lines.Where(line => g.Any(o => o.no != c.no && o.lines.Contains(line))).ToList();
					if (shared.Count == 0) continue;
					if (ret.TryGetValue(g.Key, out var byNo).Not()) ret[g.Key] = byNo = new Dictionary<int, List<int>>();
					byNo[c.no] = shared;
				}
			}
			return ret;
		}

		/// <summary>One result with the programs of all conditions (a later condition wins a shared program).</summary>
		public static LoadEqualizeResult Merge(Dictionary<int, LoadEqualizeResult> results, PathResult path, DateTimeRange range)
		{
			var ret = new LoadEqualizeResult();
			foreach (var kv in results.Where(x => x.Key > 0 && x.Value != null).OrderBy(x => x.Key))
			{
				ret.Config ??= kv.Value.Config;
				foreach (var p in kv.Value.Prg)
				{
					// A later condition's rows win where both rewrote a row; its other rows keep the earlier rewrite.
					if (ret.Prg.TryGetValue(p.Key, out var merged).Not())
					{
						ret.Prg[p.Key] = new LoadEqualizePrg(p.Value.Bef, p.Value.Aft);
						continue;
					}
					var aft = merged.Aft.ToList();
					foreach (var line in p.Value.ChangedLines().Where(x => x < aft.Count)) aft[line] = p.Value.Aft[line];
					ret.Prg[p.Key] = new LoadEqualizePrg(merged.Bef, aft);
				}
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
				lines.AddRange(p.Value.Aft);
				File.WriteAllLines(Path.Combine(dir, p.Key), lines);
			}
		}
	}
}
