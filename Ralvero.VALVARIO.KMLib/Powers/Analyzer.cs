using System;
using System.Collections.Generic;
using System.Linq;

namespace Ralvero.VALVARIO.KMLib.Powers
{
	/// <summary>Splits the alarm records of a run into the single alarms they hold.</summary>
	public static class Analyzer
	{
		/// <summary>The alarms a machine raised over a span (one record may hold several at once).</summary>
		public class McAlarm
		{
			public DateTime BeginDate { get; set; }
			public DateTime EndDate { get; set; }

			/// <summary>The alarms, each "number: message".</summary>
			public List<string> Alarms { get; set; } = new List<string>();

			/// <summary>The alarms joined by the separator.</summary>
			public string GetAlarmStr(string separator) => string.Join(separator, Alarms);

			/// <summary>One record per alarm of the record, each over the record's span.</summary>
			public static List<McAlarm> Analays(McAlarm alarm)
				=> alarm.Alarms.Distinct().Select(x => new McAlarm { BeginDate = alarm.BeginDate, EndDate = alarm.EndDate, Alarms = { x } }).ToList();
		}
	}
}
