using System;
using System.IO;
using System.Linq;
using Ralvero.Common.Data;
using Ralvero.Common.UI;
using Ralvero.VALVARIO.KMLib.ShareConfigs;

namespace Ralvero.VALVARIO.KMV.DataShareFuncs
{
	/// <summary>
	/// Opens a shortcut file (.komv/.koms): its first line names the kind of settings (an id), the
	/// plug-in or viewer part that knows that id reads the file and opens its window.
	/// </summary>
	public static class ShareFileMng
	{
		public static void OpenForm(string path)
		{
			try
			{
				var configGuid = DataShareConfigBase.ReadConfigGuid(path);
				var (plugin, config) = Program.PluginMng.ReadShareConfig(configGuid, path);
				if (plugin == null)
				{
					Program.ShowErrMsgBox(Program.ResStr.Get(nameof(ShareFileMng), 1).FormatStr(Path.GetFileName(path)));
					return;
				}
				plugin.OpenFronShareConfig(config);
			}
			catch (Exception x)
			{
				Program.ShowErrMsgBox(x);
			}
		}
	}
}
