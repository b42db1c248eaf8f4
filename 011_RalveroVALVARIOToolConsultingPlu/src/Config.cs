using Ralvero.Common.Data;

namespace Ralvero.VALVARIO.ToolConsultingPlugin
{
	/// <summary>The plug-in's settings: none are kept yet (the consultations are the server's).</summary>
	internal class Config : ConfigBase
	{
		protected override bool ReadInner(IniBase ini) => true;

		protected override bool WriteInner(IniBase ini, bool all) => true;
	}
}
