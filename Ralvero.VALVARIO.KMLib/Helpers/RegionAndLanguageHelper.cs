using System.Globalization;

namespace Ralvero.VALVARIO.KMLib.Helpers
{
	/// <summary>The region set in the system.</summary>
	public static class RegionAndLanguageHelper
	{
		/// <summary>The region of the machine's current culture (e.g. "JP").</summary>
		public static RegionInfo GetMachineCurrentLocation()
		{
			try
			{
				return new RegionInfo(CultureInfo.CurrentCulture.Name);
			}
			catch (System.ArgumentException)
			{
				return new RegionInfo("US");
			}
		}
	}
}
