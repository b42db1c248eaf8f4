/*
 * Looks for Bridavel.exe in the Bridavel and Bridavel2 folders under the program's base directory.
 * With none found it shows a message, with one it starts it directly, and with both it offers a
 * dropdown to pick one.
 */
using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using Ralvero.Common.UI;
using Ralvero.VALVARIO.KMLib.Forms;

namespace Ralvero.VALVARIO.KMLib.Bridavels
{
	/// <summary>
	/// Starts the welding-robot teaching program distributed beside the viewer (folders "Bridavel"
	/// and "Bridavel2"); when both are there, the user picks one.
	/// </summary>
	public static class BridavelStartSelector
	{
		public static void ShowMenuOrStart(Form owner)
		{
			var baseDir = AppDomain.CurrentDomain.BaseDirectory;
			var exes = new[] { "Bridavel", "Bridavel2" }
				.Select(x => Path.Combine(baseDir, x, "Bridavel.exe"))
				.Where(File.Exists).ToList();
			if (exes.Count == 0)
			{
				MsgBox.Show("Bridavel is not installed.", Application.ProductName, MsgBoxButtons.OK, MessageBoxIcon.Information);
				return;
			}
			if (exes.Count == 1)
			{
				Start(exes[0]);
				return;
			}
			// Each entry is named by its folder, so the two entries read differently.
			var menu = new KmContextMenu(exes.Select(x => new KmSelectFormItem<Action>(
				Path.GetFileName(Path.GetDirectoryName(x)), () => Start(x))).ToList());
			menu.ShowDropDown(true);
		}

		private static void Start(string exe)
		{
			// The program starts with its own folder as the working directory, not the viewer's.
			Process.Start(new ProcessStartInfo(exe) { UseShellExecute = true, WorkingDirectory = Path.GetDirectoryName(exe) });
		}
	}
}
