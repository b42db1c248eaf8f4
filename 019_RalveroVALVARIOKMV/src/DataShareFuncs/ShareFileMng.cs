using System;
using System.IO;
using System.Linq;
using Ralvero.Common.Data;
using Ralvero.Common.UI;
using Ralvero.VALVARIO.KMLib.ShareConfigs;
using Ralvero.VALVARIO.KMLib.Work;
using Ralvero.VALVARIO.KMV.DataShareFuncs.ShareConfigs;
using Ralvero.VALVARIO.KMV.Forms;
using Ralvero.VALVARIO.KMV.HistoryDataSearches;
using Ralvero.VALVARIO.KMV.LoadResultForms;
using Ralvero.VALVARIO.KMVL.AppDashboards;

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
				// The viewer's own shortcuts open in the windows that wrote them.
				if (Open<MachineInfoShareConfig>(configGuid, path, McInfoViewForm.Show)
					|| Open<CutResultFormShareConfig>(configGuid, path, x => new CutResult().Show(x))
					|| Open<LoadResultShareConfig>(configGuid, path, LoadResultFormSeq.OpenFromShareConfig)
					|| Open<LoadEqualizeShareConfig>(configGuid, path, OpenLoadEqualize)
					|| Open<HistoryDataShareConfig>(configGuid, path, HistoryDataSearchForm.Show, x => x.Conditions = HistoryDataSearchHelper.GetAllConditions()))
				{
					return;
				}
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

		/// <summary>Reads the file as a T and opens it, when the file holds that kind of settings (init: before reading).</summary>
		private static bool Open<T>(string configGuid, string path, Action<T> open, Action<T> init = null) where T : DataShareConfigBase, new()
		{
			var config = new T();
			if (config.ConfigGuid != configGuid) return false;
			init?.Invoke(config);
			config.ReadShareFile(path);
			open(config);
			return true;
		}

		/// <summary>The equalisation of the run opens with its conditions, spans and result.</summary>
		private static void OpenLoadEqualize(LoadEqualizeShareConfig config)
		{
			var mc = Program.DbManager.GetMcList().First(x => x.McId == config.McId);
			var form = new LoadEqualizeForm(config.PathIndex);
			form.SetConfigFromShareConfig(config, mc);
			Program.AddChildForm(form);
			// Saved after the calculation: the result is shown again.
			if (config.Calculated) form.CalcProgram();
		}
	}
}
