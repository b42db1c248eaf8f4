using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Threading.Tasks;
using System.Windows.Forms;
using Ralvero.Common.Data;
using Ralvero.Common.UI;

namespace Ralvero.VALVARIO.KMLib.ShareConfigs
{
	/// <summary>
	/// Settings a user hands to another as a shortcut file (.komv): the first line is the kind of
	/// settings (<see cref="ConfigGuid"/>), the rest the settings as ini text.
	/// </summary>
	public abstract class DataShareConfigBase : ConfigBase
	{
		public const string Extension = "komv";

		/// <summary>The fixed id of the kind of settings.</summary>
		public abstract string ConfigGuid { get; }

		/// <summary>The machines the settings refer to.</summary>
		public List<string> McIds { get; set; } = new List<string>();

		/// <summary>The kind of settings a shortcut file holds.</summary>
		public static string ReadConfigGuid(string path) => File.ReadLines(path).FirstOrDefault()?.Trim() ?? "";

		/// <summary>Writes the settings as a shortcut file.</summary>
		public void WriteShareFile(string path)
		{
			using (var ini = ToIni())
			{
				var text = System.Text.Encoding.UTF8.GetString(ini.ToBytes());
				File.WriteAllText(path, ConfigGuid + Environment.NewLine + text);
			}
		}

		/// <summary>Reads the settings of a shortcut file.</summary>
		public bool ReadShareFile(string path) => ReadConfigString(string.Join("\n", File.ReadAllLines(path).Skip(1)));

		protected IniFlow<T> CreateBaseFlow<T>(T owner) where T : DataShareConfigBase
		{
			var f = new IniFlow<T>(owner);
			f.Add(x => x.McIds, new List<string>());
			return f;
		}
	}

	/// <summary>A shortcut to a run's cut result.</summary>
	public class CutResultFormShareConfig : DataShareConfigBase
	{
		public override string ConfigGuid => "7C3A9B52-1F0E-4D7B-A3C8-5E2B9D41F6A0";
		public DateTime BeginDate { get; set; }
		public int PathIndex { get; set; }
		public int ToolNo { get; set; } = -1;

		private IniFlow<CutResultFormShareConfig> CreateFlow()
		{
			var f = CreateBaseFlow(this);
			f.Add(x => x.BeginDate, default(DateTime));
			f.Add(x => x.PathIndex, 0);
			f.Add(x => x.ToolNo, -1);
			return f;
		}

		protected override bool ReadInner(IniBase ini) => CreateFlow().Read(ini);

		protected override bool WriteInner(IniBase ini, bool all) => CreateFlow().Write(ini, all);
	}

	/// <summary>A shortcut to the machine list filtered to machines.</summary>
	public class MachineInfoShareConfig : DataShareConfigBase
	{
		public override string ConfigGuid => "0E8D2F61-6B4A-49C5-8C1D-93A7E5B2C4F8";

		protected override bool ReadInner(IniBase ini) => CreateBaseFlow(this).Read(ini);

		protected override bool WriteInner(IniBase ini, bool all) => CreateBaseFlow(this).Write(ini, all);
	}

	/// <summary>Writing shortcut files and checking their machines.</summary>
	public static class ShareFileMngLib
	{
		/// <summary>Asks where to save and writes the shortcut; false when writing failed (the error is the last error).</summary>
		public static bool OutputShareConfig(DataShareConfigBase config)
		{
			using (var dlg = new SaveFileDialog { Filter = "Shortcut|*." + DataShareConfigBase.Extension, DefaultExt = DataShareConfigBase.Extension })
			{
				if (dlg.ShowDialog() != DialogResult.OK) return true;
				return Skin.ExceptionResult(() => config.WriteShareFile(dlg.FileName));
			}
		}

		/// <summary>
		/// Throws when the shortcut names machines the user cannot see: any of them (requireAll),
		/// else only when it names none the user can see.
		/// </summary>
		public static void McAccessCheck(List<string> mcIds, IEnumerable<string> accessibleMcIds, bool requireAll)
		{
			var missing = mcIds.Except(accessibleMcIds).ToList();
			if (missing.Count > 0 && (requireAll || missing.Count >= mcIds.Count)) throw new UnauthorizedAccessException(string.Join(",", missing));
		}
	}
}
