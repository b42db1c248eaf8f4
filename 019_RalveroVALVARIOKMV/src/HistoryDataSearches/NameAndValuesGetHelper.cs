using System.Linq;
using Ralvero.Common.Data;
using Ralvero.VALVARIO.KMLib;

namespace Ralvero.VALVARIO.KMV.HistoryDataSearches
{
	/// <summary>Names and values of a part of a screen, under a prefix ("prefix.name").</summary>
	public static class NameAndValuesGetHelper
	{
		public static KeyValueList<string, string> GetNameAndValues(INameAndValuesGetMethod source, string prefix)
		{
			var ret = new KeyValueList<string, string>();
			ret.AddRange(source.GetNameAndValues().Select(x => KeyValuePair.New(prefix + "." + x.Key, x.Value)));
			return ret;
		}
	}
}
