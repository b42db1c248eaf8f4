using System;
using System.IO;
using Ralvero.Common.Data;

namespace Ralvero.VALVARIO.KMLib
{
	/// <summary>What the library needs of the running viewer: its folders, values and its end.</summary>
	public static class App
	{
		/// <summary>The user's documents folder of the viewer.</summary>
		public static string DocPath { get; set; } = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments);

		/// <summary>True when a window is made by the forms designer.</summary>
		public static bool IsDesignMode => System.ComponentModel.LicenseManager.UsageMode == System.ComponentModel.LicenseUsageMode.Designtime;

		/// <summary>A folder for temporary files of this run.</summary>
		public static string TempDir
		{
			get
			{
				var dir = Path.Combine(Path.GetTempPath(), "Ralvero.VALVARIO.KMV");
				Directory.CreateDirectory(dir);
				return dir;
			}
		}

		/// <summary>The viewer's string table (set by the viewer).</summary>
		public static Ralvero.Common.ResString ResStr { get; set; }

		/// <summary>The viewer's server connection (set by the viewer).</summary>
		public static Ralvero.Valvario.TORDAVEX.WebService Service { get; set; }

		/// <summary>Values the windows keep between runs.</summary>
		public static AppValuesConfig AppValues { get; set; } = new AppValuesConfig();

		/// <summary>How the viewer ends (set by the viewer).</summary>
		public static Action ExitAction { get; set; } = () => System.Windows.Forms.Application.Exit();

		/// <summary>Ends the viewer.</summary>
		public static void Exit() => ExitAction();
	}
}
