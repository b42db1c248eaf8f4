using System.Collections.Generic;
using System.Linq;
using GalleVio;
using Ralvero.VALVARIO.KMV.Configs;

namespace Ralvero.VALVARIO.KMV
{
	/// <summary>
	/// The choices the user information offers, from the users' personal information of the
	/// company: places, and within the chosen place the divisions, departments and groups.
	/// </summary>
	public static class PersonalInfoMixIn
	{
		public static List<string> GetPlaces(this List<PersonalInfo> infos)
			=> Distinct(infos.Select(x => x.Place));

		public static List<string> GetDivisions(this List<PersonalInfo> infos, AppConfig config)
			=> Distinct(infos.Where(x => x.Place == config.Place).Select(x => x.Division));

		public static List<string> GetDepartments(this List<PersonalInfo> infos, AppConfig config)
			=> Distinct(infos.Where(x => x.Place == config.Place).Select(x => x.Department));

		public static List<string> GetGroups(this List<PersonalInfo> infos, AppConfig config)
			=> Distinct(infos.Where(x => x.Place == config.Place && x.Department == config.Department).Select(x => x.Group));

		private static List<string> Distinct(IEnumerable<string> values)
			=> values.Where(x => string.IsNullOrEmpty(x) == false).Distinct().OrderBy(x => x).ToList();
	}
}
