namespace Ralvero.VALVARIO.KMVL.CalcSchedules
{
	/// <summary>A sequence that forecasts the schedule of machines (plug-ins implement it).</summary>
	public interface IScheduleCalcSeq
	{
	}
}
