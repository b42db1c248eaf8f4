using System;
using System.Drawing;
using System.Linq;
using GalleVio.Mobile;
using GalleVio.SqlServerModel;
using Ralvero.Common.Data;

namespace Ralvero.VALVARIO.KMLib.OperationForecasts
{
	/// <summary>
	/// 設備の状態予測: where a machine is in its running process (by the process's model) — how long until it stops
	/// for an operator, how long that work takes and how long it then processes again.
	/// </summary>
	public class McState
	{
		public MachineInfo MachineInfo { get; set; } = new MachineInfo();

		public OperationType OperationType { get; set; }

		/// <summary>The colour of the machine's operation state.</summary>
		public Color McStateColor => OperationType.GraphColor();

		public Image McImage { get; set; }

		/// <summary>When the running process started.</summary>
		public DateTime StartDate { get; set; }

		/// <summary>The model of the running process (null when the machine has none).</summary>
		public McProcessModel Model { get; set; }

		/// <summary>"part process main program" of the running process.</summary>
		public string ProcessInfo { get; set; } = "";

		/// <summary>The operation manual of the running process (an empty one when there is none).</summary>
		public OperationManualInfo ManualInfo { get; set; } = new OperationManualInfo();

		/// <summary>The machine runs a program.</summary>
		public bool IsRunning => OperationType.IsPrgExec(true);

		/// <summary>The machine is stopped for an operator's work now.</summary>
		public bool IsPause { get; private set; }

		/// <summary>There is a model to forecast with.</summary>
		public bool HasModel => Model != null && Model.Items.Any();

		/// <summary>停止までの時間 (0 while stopped)</summary>
		public TimeSpan TimeToNextStop { get; private set; }

		/// <summary>停止後の加工時間 (the processing after the coming stop)</summary>
		public TimeSpan NextProcessingTime { get; private set; }

		/// <summary>作業時間 (of the stop now, or of the coming one)</summary>
		public TimeSpan CurrentOrNextStoppingTime { get; private set; }

		/// <summary>The coming stop is the end of the process (no operator stop is left).</summary>
		public bool NextStopIsEnd { get; private set; }

		/// <summary>Nothing is processed after the coming stop.</summary>
		public bool HasNoNextProcess { get; private set; }

		/// <summary>The work of the stop now or of the coming one (its pause factor).</summary>
		public string PauseReason { get; private set; } = "";

		/// <summary>
		/// Places the machine in its model by the time since the process started: the step it is in, the next stop
		/// (a pause step, or the end of the process), that stop's work and the processing after it.
		/// </summary>
		public static McState Forecast(MachineInfo mc, McStateDetail state, McProcessModel model, DateTime now)
		{
			var ret = new McState()
			{
				MachineInfo = mc,
				OperationType = (OperationType)(state?.State ?? 0),
				StartDate = state?.StartDate ?? default,
				Model = model,
				ProcessInfo = state == null ? "" : new[] { state.PartsNum, state.ProcessName, state.MainProgramNo }.Where(x => x.IsNullOrEmpty().Not()).JoinStr(" "),
			};
			if (state == null || ret.HasModel.Not())
			{
				return ret;
			}

			var elapsed = Math.Max(0, (now - ret.StartDate).TotalSeconds);
			var steps = model.Items;
			double t = 0;
			var current = steps.Count;
			for (var i = 0; i < steps.Count; i++)
			{
				if (elapsed < t + steps[i].Duration)
				{
					current = i;
					break;
				}
				t += steps[i].Duration;
			}
			// Past the model's end the process is taken as ending now.
			if (current >= steps.Count)
			{
				ret.NextStopIsEnd = ret.HasNoNextProcess = true;
				return ret;
			}

			var stop = -1;
			var toStop = 0d;
			if (steps[current].IsPauseData)
			{
				ret.IsPause = true;
				stop = current;
				ret.CurrentOrNextStoppingTime = TimeSpan.FromSeconds(t + steps[current].Duration - elapsed);
			}
			else
			{
				toStop = t + steps[current].Duration - elapsed;
				stop = steps.FindIndex(current + 1, x => x.IsPauseData);
				toStop += steps.Skip(current + 1).Take((stop < 0 ? steps.Count : stop) - current - 1).Sum(x => x.Duration);
				if (stop >= 0) ret.CurrentOrNextStoppingTime = TimeSpan.FromSeconds(steps[stop].Duration);
			}
			ret.TimeToNextStop = TimeSpan.FromSeconds(toStop);
			ret.NextStopIsEnd = stop < 0;
			if (stop >= 0)
			{
				ret.PauseReason = PauseFactorForOpeForecast.GetStr(steps[stop].PauseFactor);
				ret.NextProcessingTime = model.GetNextProcessingTime(steps[stop]);
			}
			ret.HasNoNextProcess = ret.NextStopIsEnd || ret.NextProcessingTime <= TimeSpan.Zero;
			return ret;
		}

		/// <summary>Minutes as shown (whole minutes, rounded up; never negative).</summary>
		public static string FormatMinutesStr(double minutes) => Math.Ceiling(Math.Max(0, minutes)).ToString("0");
	}
}
