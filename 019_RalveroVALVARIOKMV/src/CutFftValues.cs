using System;
using System.Collections.Generic;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using Ralvero.Common.Data;
using Ralvero.VALVARIO.KMLib.CutResults;
using Ralvero.VALVARIO.KMLib.Enums;
using Ralvero.VALVARIO.KMLib.Work;

namespace Ralvero.VALVARIO.KMV
{
	/// <summary>A graph of one acceleration axis of the frequency analysis (2D at a time, or 3D over time).</summary>
	public interface ICutAccGraph
	{
		/// <summary>The period drawn (the selected program span).</summary>
		IDateTimeRange Range { get; set; }

		/// <summary>The time (seconds from the run's start) a 2D graph shows.</summary>
		double CurTime { get; set; }

		CutResultTrendType AccAxisType { get; set; }
		string GraphName { get; set; }
		CutAccValues AccValues { get; set; }
		CutFftValues FftValues { get; set; }
		bool Visible { get; set; }
		Control Parent { get; set; }

		void Init(CutResultSeq seq);
		void Draw();
		Bitmap CreateBitmap();
	}

	/// <summary>
	/// The frequency analysis of a run's acceleration trends: the trend of each axis (X, Y, Z) cut
	/// into frames of <see cref="FrameSize"/> samples, and the amplitude spectrum of each frame.
	/// </summary>
	public class CutFftValues
	{
		/// <summary>Samples of a frame (a power of two).</summary>
		public const int FrameSize = 256;

		private readonly Dictionary<CutResultTrendType, List<List<float>>> spectra = new Dictionary<CutResultTrendType, List<List<float>>>();

		public CutFftValues(ICutResult result)
		{
			Result = result;
			var path = result.PathResults.FirstOrDefault() ?? new PathResult();
			var dt = path.TrendInterval / 1000.0;
			Interval = path.TrendInterval * FrameSize;
			foreach (var type in new[] { CutResultTrendType.AccX, CutResultTrendType.AccY, CutResultTrendType.AccZ })
			{
				var values = path.GetTrend(type);
				var frames = new List<List<float>>();
				for (var start = 0; start + FrameSize <= values.Count; start += FrameSize)
				{
					frames.Add(Amplitudes(values.GetRange(start, FrameSize)));
				}
				spectra[type] = frames;
				Freqs[type] = Enumerable.Range(0, FrameSize / 2).Select(k => (float)(k / (FrameSize * dt))).ToList();
			}
			var count = spectra.Values.Select(x => x.Count).DefaultIfEmpty(0).Max();
			TimeStamps = Enumerable.Range(0, count).Select(i => TimeSpan.FromMilliseconds(i * Interval)).ToList();
		}

		public ICutResult Result { get; }

		/// <summary>Milliseconds between two frames.</summary>
		public double Interval { get; }

		/// <summary>The start of each frame from the run's start.</summary>
		public List<TimeSpan> TimeStamps { get; }

		/// <summary>The frequency (Hz) of each value of a spectrum, per axis.</summary>
		public Dictionary<CutResultTrendType, List<float>> Freqs { get; } = new Dictionary<CutResultTrendType, List<float>>();

		/// <summary>The run has spectra of the axis.</summary>
		public bool Enabled(CutResultTrendType type) => spectra.TryGetValue(type, out var s) && s.Count > 0;

		/// <summary>The spectrum of the frame at the time (seconds from the run's start); empty when none.</summary>
		public List<float> GetValue(CutResultTrendType type, double timeSec)
		{
			if (Enabled(type).Not()) return new List<float>();
			var frames = spectra[type];
			var index = (int)Math.Floor(timeSec * 1000 / Interval);
			return frames[Math.Min(Math.Max(index, 0), frames.Count - 1)];
		}

		/// <summary>The frames that start in the period, with their times from the run's start.</summary>
		public void GetValuesFromRange(CutResultTrendType type, IDateTimeRange range, out List<TimeSpan> times, out List<List<float>> fft)
		{
			times = new List<TimeSpan>();
			fft = new List<List<float>>();
			if (Enabled(type).Not()) return;
			var frames = spectra[type];
			for (var i = 0; i < frames.Count; i++)
			{
				var date = Result.BeginDate + TimeStamps[i];
				if (date < range.BeginDate || date > range.EndDate) continue;
				times.Add(TimeStamps[i]);
				fft.Add(frames[i]);
			}
		}

		/// <summary>The amplitude of each frequency up to half the sampling rate (radix-2 FFT).</summary>
		private static List<float> Amplitudes(List<float> samples)
		{
			var n = samples.Count;
			var re = samples.Select(x => float.IsNaN(x) ? 0.0 : x).ToArray();
			var mean = re.Average();
			for (var i = 0; i < n; i++) re[i] -= mean;
			var im = new double[n];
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
			return Enumerable.Range(0, n / 2).Select(k => (float)(2 * Math.Sqrt(re[k] * re[k] + im[k] * im[k]) / n)).ToList();
		}
	}
}
