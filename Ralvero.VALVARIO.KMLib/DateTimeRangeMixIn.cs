using System;
using Ralvero.Common.Data;

namespace Ralvero.VALVARIO.KMLib
{
	public static class DateTimeRangeMixIn
	{
		/// <summary>The length of the period.</summary>
		public static TimeSpan Span(this IDateTimeRange range) => range.EndDate - range.BeginDate;
	}
}
