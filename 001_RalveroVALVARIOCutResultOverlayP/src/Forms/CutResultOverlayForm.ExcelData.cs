/*
 * Picks a path result's trend values from either its high-sampling result or its regular trend,
 * depending on the configured data type. It also holds one cut's data for the spreadsheet export:
 * a begin and end time that form a two-line column header, tool numbers, and trend values keyed by
 * trend info.
 */
using Ralvero.Common.Data;
using Ralvero.Common.UI;
using Ralvero.VALVARIO.CutResultOverlayPlugin.Models;
using Ralvero.VALVARIO.KMLib;
using Ralvero.VALVARIO.KMLib.Forms;
using Ralvero.VALVARIO.KMLib.Work;
using Ralvero.VALVARIO.KMV;
using GalleVio;
using OfficeOpenXml;
using static Ralvero.VALVARIO.CutResultOverlayPlugin.ViewerPlugin;
using OfficeOpenXml.Table;
using OfficeOpenXml.Style;
using System;
using System.Collections.Generic;
using System.Windows.Forms;

namespace Ralvero.VALVARIO.CutResultOverlayPlugin.Forms
{
	public sealed partial class CutResultOverlayForm : MdiChildFormBase, IUserOperationInfo
	{
		private List<float> GetTrendValues(PathResult pathRes, CutResultTrendInfo info)
		{
			if (CutResultOverlayDataTypeMixIn.IsHighSampling(GetGraphDataConfig.DataType))
			{
				// A null from GetTrends becomes an empty list, so callers can iterate the result
				// without a null check.
				return pathRes.HighSamplingResult.GetTrends(info) ?? new List<float>();
			}
			return pathRes.GetTrend(info);
		}

		private class OutPutData
		{
			/// <summary>
			/// The getters of both dates are private, so the dates are read only through
			/// ExcelHeaderStr.
			/// </summary>
			public DateTime CutBeginDate { private get; set; }

			public DateTime CutEndDate { private get; set; }

			public List<int> ToolNos { get; set; }

			public Dictionary<CutResultTrendInfo, List<float>> TrendValues { get; } = new Dictionary<CutResultTrendInfo, List<float>>();

			public OutPutData()
			{
				ToolNos = new List<int>();
				CutBeginDate = new DateTime();
			}

			/// <summary>
			/// Date on the first line, then the start and end times joined by a dash.
			/// </summary>
			public string ExcelHeaderStr => CutBeginDate.ToYYYYMMDD() + "\n" + CutBeginDate.ToHHMM() + "-" + CutEndDate.ToHHMM();
		}
	}
}
