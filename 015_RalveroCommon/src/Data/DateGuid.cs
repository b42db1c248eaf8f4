/*
 * Builds a string from the local time in ToYYMMDD_HHMMSSFFF form, an underscore and a 32-digit
 * GUID without hyphens.
 */
using System;

namespace Ralvero.Common.Data
{
	public static class DateGuid
	{
		#region NewStr

		public static string NewStr() => DateTime.Now.ToYYMMDD_HHMMSSFFF(true) + "_" + Guid.NewGuid().ToString("N");

		#endregion
	}
}
