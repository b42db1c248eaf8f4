using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Text;

namespace Ralvero.VALVARIO.KMLib.Menu
{
	/// <summary>
	/// The list of the viewer's apps, written as "MenuInfo.csv" (id, category, name, summary) in the
	/// documents folder, for the server's app settings.
	/// </summary>
	public class MenuInfo
	{
		public List<MenuItemInfo> Items { get; set; } = new List<MenuItemInfo>();

		public string FilePath => Path.Combine(App.DocPath, "MenuInfo.csv");

		public void Write()
		{
			var lines = new List<string> { "Identifier,Category,Text,Summary" };
			lines.AddRange(Items.Select(x => string.Join(",", new[] { x.Identifier, x.Category, x.Text, x.Summary }.Select(Quote))));
			File.WriteAllLines(FilePath, lines, Encoding.UTF8);
		}

		private static string Quote(string s) => "\"" + (s ?? "").Replace("\"", "\"\"") + "\"";
	}
}
