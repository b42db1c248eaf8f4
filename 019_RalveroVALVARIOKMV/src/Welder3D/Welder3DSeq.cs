using System;
using System.Diagnostics;
using System.Threading.Tasks;
using System.Windows.Forms;
using Ralvero.VALVARIO.KMLib.Bridavels;
using Ralvero.VALVARIO.KMLib.CutResults;
using Ralvero.VALVARIO.KMLib.Work;

namespace Ralvero.VALVARIO.KMV.Welder3D
{
	/// <summary>
	/// The playback of a welding robot's run for the 3D view: a clock over the run (0 to its length) that runs at
	/// the set speed, can be sought, and starts the robot program (Bridavel) beside the viewer.
	/// </summary>
	public class Welder3DSeq
	{
		private readonly CutResultSeq seq;
		private readonly Stopwatch watch = new Stopwatch();
		private TimeSpan startTime;

		public Welder3DSeq(CutResultSeq seq)
		{
			this.seq = seq;
		}

		public Welder3DConfig Config { get; } = new Welder3DConfig();

		/// <summary>The run shown (the first machine's).</summary>
		public ICutResult FirstResult => seq.Result;

		/// <summary>The length of the run.</summary>
		public TimeSpan MaxTime => FirstResult == null || FirstResult.IsNull ? TimeSpan.Zero : FirstResult.EndDate - FirstResult.BeginDate;

		public bool IsRunning
		{
			get
			{
				if (watch.IsRunning && Elapsed >= MaxTime) Stop(MaxTime);
				return watch.IsRunning;
			}
		}

		private TimeSpan Elapsed => startTime + TimeSpan.FromTicks(watch.Elapsed.Ticks * Config.AnimeSpeedPer / 100);

		/// <summary>The time of the run shown (from its start).</summary>
		public TimeSpan Time => watch.IsRunning ? (Elapsed < MaxTime ? Elapsed : MaxTime) : startTime;

		/// <summary>Starts or stops the playback (a playback at the end starts from the beginning).</summary>
		public void TurnRun()
		{
			if (watch.IsRunning)
			{
				Stop(Time);
				return;
			}
			if (startTime >= MaxTime) startTime = TimeSpan.Zero;
			watch.Restart();
		}

		public void Seek(TimeSpan time)
		{
			startTime = time < TimeSpan.Zero ? TimeSpan.Zero : time > MaxTime ? MaxTime : time;
			if (watch.IsRunning) watch.Restart();
		}

		private void Stop(TimeSpan at)
		{
			watch.Reset();
			startTime = at;
		}

		/// <summary>Starts the robot program beside the viewer (the user picks one when there are several).</summary>
		public Task StartBridavelAsync(Form owner)
		{
			BridavelStartSelector.ShowMenuOrStart(owner);
			return Task.FromResult(0);
		}

		public void Term() => watch.Reset();
	}
}
