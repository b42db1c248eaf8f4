using System;
using System.Diagnostics;
using System.IO;
using System.Windows.Forms;
using Ralvero.Common.Data;
using Ralvero.Common.UI;
using Ralvero.VALVARIO.KMLib.Forms;

namespace Ralvero.VALVARIO.KMV.ManualForms
{
	/// <summary>
	/// Opens the manuals shipped beside the program (folder "Manuals"): the viewer's, the logger's,
	/// the tutorial, or the page of the app in front.
	/// </summary>
	public class Manual
	{
		public string Dir => Path.Combine(Program.ExePath, "Manuals");

		/// <summary>Opens the manual of the app window (its menu id names the page), else the viewer's.</summary>
		public void Show(Form activeForm)
		{
			var menuId = (activeForm as MdiChildFormBase)?.MenuId;
			if (menuId.IsNullOrEmpty().Not() && Open(menuId + ".pdf")) return;
			ShowViewer();
		}

		public void ShowViewer() => OpenOrTell("Viewer.pdf");

		public void ShowLogger() => OpenOrTell("Logger.pdf");

		public void ShowTutorial() => OpenOrTell("Tutorial.pdf");

		private void OpenOrTell(string name)
		{
			if (Open(name)) return;
			MsgBox.Show(Program.ResStr.Get(nameof(Manual), 1).FormatStr(Path.Combine(Dir, name)), Program.Name, MsgBoxButtons.OK, MessageBoxIcon.Information);
		}

		private bool Open(string name)
		{
			var path = Path.Combine(Dir, name);
			if (File.Exists(path).Not()) return false;
			Process.Start(new ProcessStartInfo(path) { UseShellExecute = true });
			return true;
		}
	}
}
