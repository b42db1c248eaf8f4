using System.Collections.Generic;
using System.Drawing;
using System.Linq;
using GalleVio.AzureDb;
using Ralvero.VALVARIO.KMV.HistoryDataSearches;
using MenuItem = Ralvero.VALVARIO.KMLib.MenuItem;

namespace Ralvero.VALVARIO.KMV.Forms
{
	public partial class MenuForm
	{
		/// <summary>A menu entry that opens the history search of the types (the first type gives id and group).</summary>
		private MenuItem NewHistoryMenuItem(string name, IList<MessageType> types, Bitmap icon, double priorityNo, string summary)
		{
			var first = types.First();
			return new MenuItem(name, () => ShowHistoryDataSearch(types), icon, priorityNo, first.MenuCategory(), summary,
				first.MenuId(), GetHistoryDataSearchFormFunc(types));
		}
	}
}
