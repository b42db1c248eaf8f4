using System;
using System.Collections.Generic;
using System.Globalization;
using System.Linq;
using Ralvero.VALVARIO.KMLib.Work;

namespace Ralvero.VALVARIO.KMLib.Operation
{
	/// <summary>A high-speed sampling measurement of a machine: the run it was taken in and when.</summary>
	public class OperationHighSamplingMeasInfo
	{
		public string McId { get; set; } = "";

		/// <summary>The start of the run (its cut-result folder).</summary>
		public DateTime CutBeginDate { get; set; }

		/// <summary>When the measurement started.</summary>
		public DateTime MeasDateTime { get; set; }

		/// <summary>The id of the high-speed sampling setting it was measured with.</summary>
		public string CondId { get; set; } = "";

		/// <summary>
		/// The measurements the server keeps for the machine's runs that began in the period
		/// ({mcId}/CutResult/{run}/HighSampling/…), in time order.
		/// </summary>
		public static List<OperationHighSamplingMeasInfo> Read(string mcId, DateTime beginDate, DateTime endDate)
		{
			var ret = new List<OperationHighSamplingMeasInfo>();
			if (App.Service == null || string.IsNullOrEmpty(mcId)) return ret;
			foreach (var file in App.Service.SearchFileInfos(mcId + "/CutResult", false, true) ?? new List<GalleVio.ServerFileInfo>())
			{
				var parts = file.Path.Replace('\\', '/').Split('/');
				if (parts.Length < 3 || parts[parts.Length - 2] != HighSamplingMeasInfo.DirName) continue;
				var meas = HighSamplingMeasInfo.FromPath(file.Path);
				if (meas == null || DateTime.TryParseExact(parts[parts.Length - 3], "yyyyMMddHHmmss", CultureInfo.InvariantCulture, DateTimeStyles.None, out var cutBegin) == false) continue;
				if (cutBegin < beginDate || cutBegin >= endDate) continue;
				ret.Add(new OperationHighSamplingMeasInfo { McId = mcId, CutBeginDate = cutBegin, MeasDateTime = meas.MeasStartDate, CondId = meas.CondId });
			}
			return ret.OrderBy(x => x.MeasDateTime).ToList();
		}
	}
}
