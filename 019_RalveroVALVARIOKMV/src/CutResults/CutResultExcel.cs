using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using GalleVio;
using OfficeOpenXml;
using Ralvero.Common.Data;
using Ralvero.Common.Data.EPPlus;
using Ralvero.VALVARIO.KMLib;
using Ralvero.VALVARIO.KMLib.Enums;
using Ralvero.VALVARIO.KMLib.Mc;
using Ralvero.VALVARIO.KMLib.Operation;
using Ralvero.VALVARIO.KMLib.Work;

[assembly: System.Runtime.CompilerServices.InternalsVisibleTo("Parts.Tests")]

namespace Ralvero.VALVARIO.KMV.CutResults
{
	/// <summary>
	/// Writes a run of a path to an Excel file ("CutResult" sheet): one row per output span with the time, the
	/// operation state, the tool, program and block, the modal G and B of the program, and the trends. The
	/// FFT mode writes the amplitude spectrum of the trends instead. With the macro option, the
	/// cutting-conditions and Pareto sheets follow (machining centres).
	/// </summary>
	internal static class CutResultExcel
	{
		public const string Extension = "xlsx";
		public const string SheetName = "CutResult";

		/// <summary>The kind of machine of the next write (the macro sheets are for machining centres).</summary>
		public static MtType MtType { get; set; } = MtType.MC;

		// The names the macro sheets look the columns up by (CutResultHeaderNos).
		internal static readonly string OperationHeader = StringMixIn.RemoveBracket("||稼働状況||");
		internal static readonly string ToolNoHeader = StringMixIn.RemoveBracket("||現在の工具番号||");
		internal static readonly string PrgHeader = StringMixIn.RemoveBracket("||現在のプログラム||");
		internal static readonly string BlockHeader = StringMixIn.RemoveBracket("||ブロック番号||");
		internal static readonly string ModalFHeader = StringMixIn.RemoveBracket("||モーダルF[単位無]||");
		internal static readonly string ModalSHeader = StringMixIn.RemoveBracket("||モーダルS[単位無]||");
		internal static readonly string AxisBHeader = StringMixIn.RemoveBracket("||機械座標B[度]||");
		internal static readonly string ModalGHeader = StringMixIn.RemoveBracket("||モーダルGコード||");

		/// <summary>The name the sheet writes for an operation state.</summary>
		internal static string OperationName(OperationType type) => Skin.ExceptionResult(() => type.Name()).Value ?? type.ToString();

		/// <summary>Writes "{directory}\{fileName}.xlsx"; false (the error kept by Program.SetErr) when it fails.</summary>
		public static bool Write(string directory, string fileName, ICutResult result, TimeSpan outputSpan,
			List<CutResultTrendInfo> trendInfos, bool fftMode, int pathIndex, MachineInfo mc,
			ICancellationPending cancel, CutResultOutputArgs args)
		{
			try
			{
				var path = Path.Combine(directory, fileName + "." + Extension);
				var pathResult = result.PathResults.Count == 0 ? new PathResult() : result.PathResults[Math.Min(Math.Max(pathIndex, 0), result.PathResults.Count - 1)];
				var trends = trendInfos ?? pathResult.Trends.Keys.Select(x => new CutResultTrendInfo(x)).ToList();
				var rows = fftMode
					? CreateFftRows(pathResult, trends)
					: CreateRows(result, pathResult, pathIndex, outputSpan, trends, mc, cancel);
				var title = $"{mc?.Name} {result.BeginDate:yyyy/MM/dd HH:mm:ss} Path{pathIndex + 1}";
				var written = ExcelEPPlus.Write(path, "", true, cancel, wb =>
				{
					var sheet = wb.Worksheets[1];
					sheet.Name = SheetName;
					sheet.Cells[1, 1].Value = title;
					for (var r = 0; r < rows.Count; r++)
					{
						for (var c = 0; c < rows[r].Length; c++) sheet.Cells[r + 2, c + 1].Value = rows[r][c];
					}
					sheet.Column(1).Style.Numberformat.Format = fftMode ? "0.000" : "yyyy/mm/dd hh:mm:ss.000";
				});
				if (written.Not()) return false;
				if (fftMode || args == null || args.MacroEnabled.Not() || MtType != MtType.MC) return true;
				return CutResultMacroFunc.OutputMacro(rows, result.Tools.GetPathTools(pathIndex), path);
			}
			catch (Exception ex)
			{
				Program.SetErr(ex);
				return false;
			}
		}

		/// <summary>The header row and one row per output span.</summary>
		internal static List<object[]> CreateRows(ICutResult result, PathResult path, int pathIndex, TimeSpan outputSpan,
			List<CutResultTrendInfo> trends, MachineInfo mc, ICancellationPending cancel)
		{
			var header = new List<object> { StringMixIn.RemoveBracket("||日時||"), OperationHeader, ToolNoHeader, PrgHeader, BlockHeader, ModalGHeader, AxisBHeader };
			header.AddRange(trends.Select(TrendHeader));
			var rows = new List<object[]> { header.ToArray() };

			var operations = new Operations();
			if (mc != null && Program.Service != null && Program.Service.IsConnected)
			{
				Skin.ExceptionIgnore(() => operations.Read(mc, result.BeginDate, result.EndDate.AddSeconds(1)));
			}
			var prgs = pathIndex >= 0 && pathIndex < result.PrgCodes.Count ? result.PrgCodes[pathIndex] : new Dictionary<string, McPrgCode>();
			var modal = new ModalWords(prgs);

			var dates = path.GetTrendDates();
			var next = DateTime.MinValue;
			foreach (var date in dates)
			{
				if (cancel != null && cancel.CancellationPending) break;
				if (date < next) continue;
				next = outputSpan > TimeSpan.Zero ? date + outputSpan : date;
				var span = path.GetPrgSpan(date);
				var words = modal.At(span);
				var row = new List<object>
				{
					date,
					OperationName(operations.GetOperation(date, pathIndex)?.Type ?? OperationType.None),
					words.ToolNo,
					span?.PrgName ?? "",
					span?.BlockNo ?? -1,
					words.G,
					words.B,
				};
				row.AddRange(trends.Select(t => (object)ToCell(t.TrendType == null ? float.NaN : path.GetTrend(t.TrendType.Value, date))));
				rows.Add(row.ToArray());
			}
			return rows;
		}

		private static string TrendHeader(CutResultTrendInfo info)
		{
			if (info.TrendType == CutResultTrendType.ModalF) return ModalFHeader;
			if (info.TrendType == CutResultTrendType.ModalS) return ModalSHeader;
			return info.NameWithUnit.IsNullOrEmpty() ? info.TrendType?.ToString() ?? "" : info.NameWithUnit;
		}

		private static object ToCell(float v) => float.IsNaN(v) ? null : (object)(double)v;

		/// <summary>The header "Hz, trend…" and the amplitude of each trend per frequency (the sample rate of the path).</summary>
		internal static List<object[]> CreateFftRows(PathResult path, List<CutResultTrendInfo> trends)
		{
			var header = new List<object> { "Hz" };
			header.AddRange(trends.Select(TrendHeader));
			var rows = new List<object[]> { header.ToArray() };
			var spectra = trends.Select(t => Amplitudes(t.TrendType == null ? new List<float>() : path.GetTrend(t.TrendType.Value))).ToList();
			var n = spectra.Select(x => x.Count).DefaultIfEmpty(0).Max();
			var sampleHz = 1000d / Math.Max(path.TrendInterval, 1e-9);
			var size = n * 2;
			for (var k = 0; k < n; k++)
			{
				var row = new List<object> { k * sampleHz / size };
				row.AddRange(spectra.Select(s => k < s.Count ? (object)s[k] : null));
				rows.Add(row.ToArray());
			}
			return rows;
		}

		/// <summary>The one-sided amplitude spectrum (radix-2 FFT of the samples, padded with zeros).</summary>
		internal static List<double> Amplitudes(List<float> samples)
		{
			var values = samples.Select(x => float.IsNaN(x) ? 0d : x).ToList();
			if (values.Count < 2) return new List<double>();
			var n = 1;
			while (n < values.Count) n <<= 1;
			var re = new double[n];
			var im = new double[n];
			for (var i = 0; i < values.Count; i++) re[i] = values[i];
			for (int i = 1, j = 0; i < n; i++)
			{
				var bit = n >> 1;
				for (; (j & bit) != 0; bit >>= 1) j ^= bit;
				j ^= bit;
				if (i < j)
				{
					(re[i], re[j]) = (re[j], re[i]);
					(im[i], im[j]) = (im[j], im[i]);
				}
			}
			for (var len = 2; len <= n; len <<= 1)
			{
				var ang = -2 * Math.PI / len;
				for (var i = 0; i < n; i += len)
				{
					for (var k = 0; k < len / 2; k++)
					{
						double wr = Math.Cos(ang * k), wi = Math.Sin(ang * k);
						double xr = re[i + k + len / 2] * wr - im[i + k + len / 2] * wi;
						double xi = re[i + k + len / 2] * wi + im[i + k + len / 2] * wr;
						re[i + k + len / 2] = re[i + k] - xr;
						im[i + k + len / 2] = im[i + k] - xi;
						re[i + k] += xr;
						im[i + k] += xi;
					}
				}
			}
			return Enumerable.Range(0, n / 2).Select(k => Math.Sqrt(re[k] * re[k] + im[k] * im[k]) * (k == 0 ? 1d : 2d) / values.Count).ToList();
		}

		/// <summary>The modal T, G and B words of the programs at a block (the last ones written up to it).</summary>
		private class ModalWords
		{
			private readonly Dictionary<string, McPrgCode> prgs;
			private readonly Dictionary<(string, int), (string ToolNo, double G, double B)> cache = new Dictionary<(string, int), (string, double, double)>();

			public ModalWords(Dictionary<string, McPrgCode> prgs) => this.prgs = prgs;

			public (string ToolNo, double G, double B) At(PrgSpan span)
			{
				if (span == null || prgs.TryGetValue(span.PrgName, out var code).Not()) return ("", 0, 0);
				var key = (span.PrgName, span.BlockNo);
				if (cache.TryGetValue(key, out var ret)) return ret;
				string tool = "";
				double g = 0, b = 0;
				for (var i = 0; i <= span.BlockNo && i < code.VariableValues.Count; i++)
				{
					foreach (var w in code.VariableValues[i])
					{
						if (w.VariableChar == 'T') tool = ((int)w.Value).ToString();
						else if (w.VariableChar == 'G' && (w.Value < 4 || (w.Value >= 80 && w.Value < 90))) g = w.Value;
						else if (w.VariableChar == 'B') b = w.Value;
					}
				}
				return cache[key] = (tool, g, b);
			}
		}
	}

	/// <summary>Writes the runs of several machines, one file per run, into a folder.</summary>
	internal static class CutResultExcels
	{
		/// <summary>Reads each run (machine, path, start) from the server and writes it; false when one failed.</summary>
		public static bool Write(string directory, double intervalSec, List<(MachineInfo, int, DateTime)> runs)
		{
			var ok = true;
			Skin.CancelableProgress(Program.ResStr.Get(nameof(CutResultExcels), 1), runs.Count, args =>
			{
				foreach (var (mc, pathIndex, begin) in runs)
				{
					if (args.cancellationPending) return;
					var result = new CutResult { Mc = mc };
					using (var reader = new CutResultFileReader(begin))
					{
						if (reader.ReadAll(result, mc.McId, true).Not())
						{
							ok = false;
							continue;
						}
					}
					result.Mc = mc;
					CutResultExcel.MtType = mc.GetMtType();
					var name = $"CutResult_{mc.Name}_{begin:yyyyMMdd_HHmmss}_Path{pathIndex + 1}";
					ok &= CutResultExcel.Write(directory, name, result, TimeSpan.FromSeconds(intervalSec), null, false, pathIndex, mc, args, null);
				}
			});
			return ok;
		}
	}
}
