using System.Collections.Generic;
using System.Linq;
using System.Reflection;
using Ralvero.Common.Data;
using Ralvero.Common.Data.EPPlus;
using Ralvero.VALVARIO.KMLib;
using Ralvero.VALVARIO.KMLib.Controls;
using GalleVio.AzureDb;
using OfficeOpenXml;

namespace Ralvero.VALVARIO.KMV.HistoryDataSearches
{
	/// <summary>
	/// The tool-tablet connection records as a macro-enabled book (.xlsm): one row per record with
	/// the columns of the history grid.
	/// </summary>
	public static class HistoryDataToolingExcel
	{
		public static void OutPutExcel(string path, IList<ColumnsBase> data, ICancellationPending cancel)
		{
			if (data.IsNullOrEmpty()) return;
			var columns = GridDisplayInfo.GetDisplayColumns(data.First().GetType(), Program.Service?.AccountLengthUnit).Where(x => x.IsObsolate.Not()).ToList();
			var result = ExcelEPPlus.Write(path, "", true, cancel, wb =>
			{
				// A book saved as .xlsm needs its macro part.
				if (wb.VbaProject == null) wb.CreateVBAProject();
				var sheet = wb.Worksheets.First();
				foreach (var (info, col) in columns.AndIndex())
				{
					sheet.WriteCell(1, col + 1, info.Header, true);
					var prop = data.First().GetType().GetProperty(info.DisplayProperty);
					foreach (var (item, row) in data.AndIndex())
					{
						sheet.WriteCell(row + 2, col + 1, prop.GetValue(item, null), false);
					}
				}
				sheet.View.FreezePanes(2, 1);
			});
			result.IfFalseThenException();
		}
	}
}
