using System;
using Ralvero.VALVARIO.KMLib;

namespace Ralvero.VALVARIO.KMV.Configs
{
	/// <summary>A row of the operation-rate monitor: a machine's operation rate of a day.</summary>
	public class RunningTimeRateModel : ColumnsBase
	{
		[GridDisplay(Resource = 1, ColumnOrder = 1)] public string McId { get; set; } = "";
		[GridDisplay(Resource = 2, ColumnOrder = 2)] public string McName { get; set; } = "";
		[GridDisplay(Resource = 3, ColumnOrder = 3, Format = "yyyy/MM/dd")] public DateTime Date { get; set; }
		[GridDisplay(Resource = 4, ColumnOrder = 4, Format = "0.0")] public double OperationRate { get; set; }
	}
}
