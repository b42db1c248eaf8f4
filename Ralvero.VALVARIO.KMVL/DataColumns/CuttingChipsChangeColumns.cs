using System;
using Ralvero.VALVARIO.KMLib;
using Ralvero.VALVARIO.KMLib.ToolRelated;

namespace Ralvero.VALVARIO.KMVL.DataColumns
{
	/// <summary>A row of the chip-change history.</summary>
	public class CuttingChipsChangeColumns : ColumnsBase
	{
		/// <summary>The tool list the rows' tool numbers are named from.</summary>
		public static Tools ToolInfos { get; set; } = new Tools();

		[GridDisplay(Resource = 1, ColumnOrder = 1, Format = "yy/MM/dd HH:mm:ss")]
		public DateTime Date { get; set; }

		[GridDisplay(Resource = 2, ColumnOrder = 2)]
		public string McId { get; set; } = "";

		[GridDisplay(Resource = 3, ColumnOrder = 3)]
		public string ProgramName { get; set; } = "";

		[GridDisplay(Resource = 4, ColumnOrder = 4)]
		public int ToolNo { get; set; }
	}
}
