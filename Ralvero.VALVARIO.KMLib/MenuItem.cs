using System;
using System.Collections.Generic;
using System.Drawing;
using System.Windows.Forms;
using Ralvero.VALVARIO.KMLib.AppDashBoards;
using Ralvero.VALVARIO.KMLib.Menu;

namespace Ralvero.VALVARIO.KMLib
{
	/// <summary>The groups of the viewer's app menu.</summary>
	public enum MenuCategory
	{
		Operation,
		Condition,
		Analysis,
		Data,
		Information,
		Maintenance,
		ToolConsulting,
		AppDashboard,
		Service,
		Admin,
		SetUp,
	}

	/// <summary>
	/// One app of the viewer's menu: its name, the action that opens it, icon, order, group and
	/// summary, its fixed id, and (for apps that can sit on a dashboard) the factory of its window.
	/// </summary>
	public class MenuItem : IDisposable
	{
		public MenuItem(string text, Action action, Image icon, double priorityNo, MenuCategory category, string summary,
			string identifier, Func<AppDashboardSeq, Form> formFunc = null)
		{
			Text = text;
			Action = action;
			Icon = icon;
			PriorityNo = priorityNo;
			Category = category;
			Summary = summary;
			Identifier = identifier;
			FormFunc = formFunc;
		}

		public string Text { get; set; }
		public Action Action { get; set; }
		public Image Icon { get; set; }
		public double PriorityNo { get; set; }
		public MenuCategory Category { get; set; }
		public string Summary { get; set; }

		/// <summary>Fixed id: favourites, history and the server's disabled apps refer to it.</summary>
		public string Identifier { get; set; }

		/// <summary>Creates the app's window for a dashboard (null when the app has none).</summary>
		public Func<AppDashboardSeq, Form> FormFunc { get; set; }

		public bool Favorite { get; set; }

		/// <summary>Apps the server cannot disable.</summary>
		public bool AlwaysEnabled { get; set; }

		/// <summary>Replaced when its category is refreshed (dashboard apps).</summary>
		public bool IsRefreshTargetApp { get; set; }

		public MenuItemInfo ToInfo() => new MenuItemInfo
		{
			Identifier = Identifier,
			Text = Text,
			Category = Category.ToString(),
			Summary = Summary,
			PriorityNo = PriorityNo,
		};

		public void Dispose()
		{
		}

		public override string ToString() => Text;
	}
}
