namespace Ralvero.VALVARIO.KMLib
{
	/// <summary>What the menu information file records of one app.</summary>
	public class MenuItemInfo
	{
		public string Identifier { get; set; } = "";
		public string Text { get; set; } = "";
		public string Category { get; set; } = "";
		public string Summary { get; set; } = "";
		public double PriorityNo { get; set; }
	}
}
