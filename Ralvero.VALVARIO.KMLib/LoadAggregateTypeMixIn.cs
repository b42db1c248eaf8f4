using GalleVio.LoadViews;

namespace Ralvero.VALVARIO.KMLib
{
	public static class LoadAggregateTypeMixIn
	{
		/// <summary>The name of the grouping, from the "LoadAggregateType" string table section.</summary>
		public static string Name(this LoadAggregateType type) => App.ResStr?.Get("LoadAggregateType", (int)type + 1) ?? type.ToString();
	}
}
