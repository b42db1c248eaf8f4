using System.Collections.Generic;
using System.Globalization;
using System.Linq;

namespace Ralvero.VALVARIO.KMVL.GoogleSearch
{
	/// <summary>Keywords of the web search for a tool's catalogue page.</summary>
	public static class GoogleSearchHelper
	{
		/// <summary>Countries where the web search is offered (not where the search engine is blocked).</summary>
		public static bool IsWebSearchableCountry()
		{
			return KMLib.Helpers.RegionAndLanguageHelper.GetMachineCurrentLocation().TwoLetterISORegionName != "CN";
		}

		/// <summary>Keyword lists to try in order (model and maker with "pdf", then the model alone); null without a model.</summary>
		public static List<List<string>> CreateKeywordsForToolPdf(string modelNo, string manufacturer)
		{
			if (string.IsNullOrWhiteSpace(modelNo)) return null;
			var ret = new List<List<string>>();
			if (string.IsNullOrWhiteSpace(manufacturer) == false) ret.Add(new List<string> { manufacturer.Trim(), modelNo.Trim(), "pdf" });
			ret.Add(new List<string> { modelNo.Trim(), "pdf" });
			return ret;
		}
	}
}
