/*
 * Provides fixed ja-JP and en-US cultures that ignore user overrides, and tests whether a culture
 * is Japanese by its English name or ISO language code.
 */
using System.Globalization;

namespace Ralvero.Common.Data
{
	public static class CultureInfoMixIn
	{
		public static CultureInfo Japan { get; } = new CultureInfo("ja-JP", false);
		public static CultureInfo English { get; } = new CultureInfo("en-US", false);

		public static bool IsJapan(this CultureInfo info)
		{
			var engName = info.EnglishName.ToUpper();
			return engName.Contains("JAPAN") || engName.StartsWith("JP") || info.TwoLetterISOLanguageName == "ja";
		}
	}
}
