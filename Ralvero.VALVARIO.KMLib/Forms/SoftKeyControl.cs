using System.Diagnostics;
using System.Windows.Forms;

namespace Ralvero.VALVARIO.KMLib.Forms
{
	/// <summary>
	/// Shows the system's on-screen keyboard when a text box of a window gets the focus (for touch
	/// panels). Where the system has none, nothing happens.
	/// </summary>
	public static class SoftKeyControl
	{
		public static void SetKeyboardEvent(Control root)
		{
			foreach (Control c in root.Controls)
			{
				if (c is TextBoxBase) c.Enter += (_, _) => ShowKeyboard();
				SetKeyboardEvent(c);
			}
			root.ControlAdded += (_, e) => SetKeyboardEvent(e.Control);
		}

		private static void ShowKeyboard()
		{
			try
			{
				Process.Start(new ProcessStartInfo("osk.exe") { UseShellExecute = true });
			}
			catch (System.Exception)
			{
				// no on-screen keyboard on this system
			}
		}
	}
}
