using System.Windows.Forms;

namespace Ralvero.VALVARIO.KMLib.Forms
{
	/// <summary>Base of a developer's window that runs beside the main window without blocking it.</summary>
	public class DebugFormBase : Form
	{
		/// <summary>Opens a debug window of the type, owned by the given window.</summary>
		public static void ShowAsync<TForm>(Form owner) where TForm : DebugFormBase, new()
		{
			owner.BeginInvoke((System.Action)(() => new TForm().Show(owner)));
		}
	}
}
