using System;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using GalleVio;
using Ralvero.Common.Data;
using Ralvero.Common.UI;
using Ralvero.VALVARIO.KMLib.Work;

namespace Ralvero.VALVARIO.KMV
{
	/// <summary>
	/// The supplement files a machine's logger keeps with a process (in the run's folder on the
	/// server, "Supplement"): whether there are some, and their download.
	/// </summary>
	public static class ProcessSupplement
	{
		private static string GetDir(string mcId, DateTime processBeginDate) => CutResultFile.GetRootDir(mcId, processBeginDate) + "/Supplement";

		public static bool GetExist(string mcId, DateTime processBeginDate)
			=> Program.Service.SearchFileInfos(GetDir(mcId, processBeginDate), false, true).Any(x => x.Exists);

		/// <summary>Copies the supplement files of the process into a folder the user picks.</summary>
		public static void Download(string mcId, MachineMajorType majorType, DateTime processBeginDate)
		{
			using (var dlg = new FolderBrowserDialog())
			{
				if (dlg.ShowDialog(Program.MainForm) != DialogResult.OK) return;
				var files = Skin.Progress(Program.ResStr.Get(nameof(ProcessSupplement), 1), () =>
				{
					var infos = Program.Service.SearchFileInfos(GetDir(mcId, processBeginDate), false, true).Where(x => x.Exists).ToList();
					return Program.Service.ReadFiles(infos.Select(x => x.Path).ToList(), dlg.SelectedPath, false);
				});
				Toast.Show(Program.ResStr.Get(nameof(ProcessSupplement), 2).FormatStr(files.Count, dlg.SelectedPath));
			}
		}
	}
}
