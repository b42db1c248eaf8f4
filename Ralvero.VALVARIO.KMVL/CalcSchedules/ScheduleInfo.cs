using System;
using Ralvero.VALVARIO.KMLib;

namespace Ralvero.VALVARIO.KMVL.CalcSchedules
{
	/// <summary>A forecast part of a machine's schedule: a run of processing, or a stop between (with what is done there).</summary>
	public class ScheduleInfo
	{
		public DateTime ProcessStart { get; set; }
		public DateTime ProcessEnd { get; set; }
		/// <summary>The part ends the whole process (the work piece is finished).</summary>
		public bool IsProcessEnd { get; set; }
		/// <summary>What the machine does in the part (Cut while processing, HoldOperation while an operator works).</summary>
		public OperationType ScheduleOperation { get; set; }
		public string PartsNo { get; set; } = "";
		public string ProcessName { get; set; } = "";
		/// <summary>The work of a stop (its pause factor).</summary>
		public string PauseComment { get; set; } = "";
	}
}
