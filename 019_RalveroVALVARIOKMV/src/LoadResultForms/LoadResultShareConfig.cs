/*
 * Reads and writes a load-result graph shortcut file: both directions build the same flow, the
 * base fields plus the graph settings under the name LoadResult, so what is written can be read
 * back.
 */
using Ralvero.Common.Data;
using Ralvero.VALVARIO.KMLib.ShareConfigs;
using Ralvero.VALVARIO.KMLib.Work;

namespace Ralvero.VALVARIO.KMV.LoadResultForms
{
	/// <summary>A shortcut to a load-result graph: its settings (graph, machines, period).</summary>
	public class LoadResultShareConfig : DataShareConfigBase
	{
		public override string ConfigGuid => "9D4F2A71-3C8B-4E06-A5D9-1B7E6C20F348";

		public LoadResultConfig Config { get; } = new LoadResultConfig();

		/// <summary>
		/// A new flow is built for each read or write, and both bind to the same Config instance.
		/// </summary>
		private IniFlow<LoadResultShareConfig> CreateFlow()
		{
			var f = CreateBaseFlow(this);
			f.AddChildConfig(Config, "LoadResult");
			return f;
		}

		protected override bool ReadInner(IniBase ini) => CreateFlow().Read(ini);

		protected override bool WriteInner(IniBase ini, bool all) => CreateFlow().Write(ini, all);
	}
}
