using System.Collections.Generic;
using Ralvero.Common.Data;

namespace Ralvero.VALVARIO.KMV.Configs
{
	/// <summary>Which history data are exported automatically, and where to.</summary>
	public class HistoryExportConfig : ConfigBase
	{
		public bool Enabled { get; set; }
		public string OutputDirectory { get; set; } = "";
		public List<string> MessageTypes { get; set; } = new List<string>();

		private IniFlow<HistoryExportConfig> CreateFlow()
		{
			var f = new IniFlow<HistoryExportConfig>(this);
			f.Add(x => x.Enabled, false);
			f.Add(x => x.OutputDirectory, "");
			f.Add(x => x.MessageTypes, new List<string>());
			return f;
		}

		protected override bool ReadInner(IniBase ini) => CreateFlow().Read(ini);

		protected override bool WriteInner(IniBase ini, bool all) => CreateFlow().Write(ini, all);

		/// <summary>Takes over what the export dialog enables (the switch and the types).</summary>
		public void CopyEnableInfo(HistoryExportConfig src)
		{
			Enabled = src.Enabled;
			MessageTypes = new List<string>(src.MessageTypes);
			OutputDirectory = src.OutputDirectory;
		}
	}
}
