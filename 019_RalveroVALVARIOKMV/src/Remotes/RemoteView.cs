/*
 * Shows one machine's remote unit state, fetched from the server, as the object of a property grid
 * filling a child window of the main window.
 */
using System.Drawing;
using System.Windows.Forms;
using Ralvero.Common.Data;
using Ralvero.VALVARIO.KMLib.Forms;

namespace Ralvero.VALVARIO.KMV.Remotes
{
	/// <summary>The remote unit of a machine: its state as the server keeps it.</summary>
	public class RemoteView : MdiChildFormBase
	{
		private readonly PropertyGrid grid = new PropertyGrid { Dock = DockStyle.Fill, HelpVisible = false, ToolbarVisible = false };

		private RemoteView(string mcId)
		{
			Text = Program.ResStr.Get(nameof(RemoteView), 1).FormatStr(mcId);
			Size = new Size(480, 480);
			ConfigPanelVisible = false;
			ToolPanelVisible = false;
			pnlMain.Controls.Add(grid);
			// The state is fetched while the window is built, with the window's title shown in the
			// progress, so the window is opened by AddChildForm only after the call returns.
			grid.SelectedObject = Skin.Progress(Text, () => Program.Service.GetRemoteState(mcId));
		}

		public static void Show(string mcId) => Program.AddChildForm(new RemoteView(mcId));
	}
}
