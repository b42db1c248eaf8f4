/*
 * Declares what viewer parts need from the main window: finding and activating open MDI child
 * forms by type, refreshing the dashboard and favorite menu entries, looking up menu items by id,
 * and registering an action for closing.
 */
using System.Collections.Generic;
using System.Windows.Forms;
using Ralvero.VALVARIO.KMLib;

using MenuItem = Ralvero.VALVARIO.KMLib.MenuItem;

namespace Ralvero.VALVARIO.KMV.Forms
{
	/// <summary>What the viewer's parts ask of the main window.</summary>
	public interface IViewerMainForm
	{
		bool ActivateMdiChild<TForm>() where TForm : Form;
		TForm GetMdiChild<TForm>() where TForm : Form;
		List<TForm> GetMdiChildren<TForm>() where TForm : Form;
		void RefreshAppDashboardItems(List<MenuItem> menuItems);
		void RemoveFavoriteApp(string menuId);
		Dictionary<string, MenuItem> GetMenuItems(List<string> appIds);
		void SetClosingAction(System.Action action);
	}
}
