/*
 * Holds one consultation id as a share config; each read or write builds a fresh ini flow from the
 * base entries plus Id, so both directions go through the same field list.
 */
using Ralvero.Common.Data;
using Ralvero.VALVARIO.KMLib.ShareConfigs;

namespace Ralvero.VALVARIO.ToolConsultingPlugin
{
	/// <summary>A shortcut to a tool consultation (its id on the server).</summary>
	public class ToolConsultingShareConfig : DataShareConfigBase
	{
		public override string ConfigGuid => "BF391564-EF80-431A-B1C4-F336E0D17268";

		public string Id { get; set; } = "";

		private IniFlow<ToolConsultingShareConfig> CreateFlow()
		{
			var f = CreateBaseFlow(this);
			f.Add(x => x.Id, "");
			return f;
		}

		protected override bool ReadInner(IniBase ini) => CreateFlow().Read(ini);

		protected override bool WriteInner(IniBase ini, bool all) => CreateFlow().Write(ini, all);
	}
}
