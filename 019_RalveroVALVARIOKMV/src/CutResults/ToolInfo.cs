using Ralvero.VALVARIO.KMLib.ToolRelated;

namespace Ralvero.VALVARIO.KMV.CutResults
{
	/// <summary>A tool as the cutting-conditions sheet lists it (from the machine's tool list).</summary>
	public class ToolInfo
	{
		public ToolInfo()
		{
		}

		public ToolInfo(Tool tool)
		{
			No = tool.No.ToString();
			Type = tool.Type;
			Name = tool.Name;
			CutterTypeNo = tool.ModelNo;
			Manufacture = tool.Maker;
			Diameter = tool.Diameter;
			CutterNum = tool.CutterCount;
		}

		/// <summary>The tool number ("" when the row has no tool).</summary>
		public string No { get; set; } = "";
		public string Type { get; set; } = "";
		public string Name { get; set; } = "";
		public string CutterTypeNo { get; set; } = "";
		public string TipTypeNo { get; set; } = "";
		public string HolderTypeNo { get; set; } = "";
		public string Manufacture { get; set; } = "";
		public double Diameter { get; set; }
		public double CutterNum { get; set; }
	}
}
