using System;
using System.Diagnostics;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Threading.Tasks;
using System.Windows.Forms;
using GalleVio.ServiceArgses;
using Ralvero.Common.UI;
using Ralvero.Valvario.TORDAVEX;

namespace Ralvero.VALVARIO.KMLib.AutoVersionUp
{
	/// <summary>
	/// Updates the viewer itself: asks the server whether a newer version is published, downloads its files
	/// into the "Update\{version}" folder beside the program, and starts the setup program among them (the
	/// viewer then ends so that the setup can replace it).
	/// </summary>
	public class SelfAutoVersionUpSeq
	{
		private readonly WebService service;
		private readonly string exePath;
		private GetSoftUpdateNeedResult lastInfo = new GetSoftUpdateNeedResult();
		private Task downloading;

		public SelfAutoVersionUpSeq(WebService service, string exePath)
		{
			this.service = service;
			this.exePath = exePath;
		}

		private static string CurrentVersion => (Assembly.GetEntryAssembly() ?? Assembly.GetExecutingAssembly()).GetName().Version.ToString();

		private string UpdateDir(string version) => Path.Combine(exePath, "Update", version);

		/// <summary>What the server says about this viewer's version (asks it; owner/showMsg: tell the user when it fails).</summary>
		public GetSoftUpdateNeedResult GetSoftUpdateInfo(IWin32Window owner, bool showMsg)
		{
			try
			{
				lastInfo = service.GetSoftUpdateNeed(new GetSoftUpdateNeedArgs { Type = SoftType.Viewer, Version = CurrentVersion })
					?? new GetSoftUpdateNeedResult();
			}
			catch (Exception ex)
			{
				if (showMsg) MsgBox.Show(ex.Message);
				lastInfo = new GetSoftUpdateNeedResult();
			}
			return lastInfo;
		}

		/// <summary>Downloads the files of the published version in the background.</summary>
		public void GetUpdateFilesAsync()
		{
			if (downloading != null && downloading.IsCompleted == false) return;
			var info = lastInfo;
			downloading = Task.Run(() => Download(info));
		}

		private void Download(GetSoftUpdateNeedResult info)
		{
			if (info.Needs == false || info.FilePaths.Count == 0) return;
			var dir = UpdateDir(info.Version);
			var tmp = dir + ".part";
			if (Directory.Exists(tmp)) Directory.Delete(tmp, true);
			service.ReadFiles(info.FilePaths, tmp, false);
			if (Directory.Exists(dir)) Directory.Delete(dir, true);
			Directory.Move(tmp, dir);
		}

		/// <summary>Whether the files of the published version are downloaded (wait: until a running download ends), and their folder.</summary>
		public Tuple<bool, string> CheckDownloaded(bool wait)
		{
			if (wait) downloading?.Wait();
			var dir = lastInfo.Needs ? UpdateDir(lastInfo.Version) : "";
			return Tuple.Create(lastInfo.Needs && Directory.Exists(dir), dir);
		}

		/// <summary>
		/// When a newer version is published, asks the user and installs it; true when the setup was started
		/// (the viewer must end then).
		/// </summary>
		public bool Update(IWin32Window owner)
		{
			if (GetSoftUpdateInfo(owner, false).Needs == false) return false;
			if (MsgBox.Show(string.Format(ResStr(1), lastInfo.Version), ResStr(2), MsgBoxButtons.OkCancel).IsOk() == false) return false;
			return UpdateWithoutMsg();
		}

		/// <summary>Installs the published version without asking; true when the setup was started.</summary>
		public bool UpdateWithoutMsg()
		{
			if (lastInfo.Needs == false && GetSoftUpdateInfo(null, false).Needs == false) return false;
			if (CheckDownloaded(true).Item1 == false) Download(lastInfo);
			var dir = UpdateDir(lastInfo.Version);
			var setup = Directory.Exists(dir)
				? Directory.GetFiles(dir, "*", SearchOption.AllDirectories)
					.FirstOrDefault(x => x.EndsWith(".msi", StringComparison.OrdinalIgnoreCase) || x.EndsWith(".exe", StringComparison.OrdinalIgnoreCase))
				: null;
			if (setup == null) throw new FileNotFoundException(ResStr(3), dir);
			Process.Start(new ProcessStartInfo(setup) { UseShellExecute = true, WorkingDirectory = dir });
			return true;
		}

		private static string ResStr(int no) => App.ResStr?.Get(nameof(SelfAutoVersionUpSeq), no) ?? "";
	}
}
