/*
 * A ConfigBase that stores nothing: its default path is empty, reads and writes succeed without
 * touching the ini, and nothing is validated.
 */
namespace Ralvero.Common.Data
{
	public class ConfigNull : ConfigBase
	{
		#region Pathes

		protected override string DefaultFilePath => "";

		#endregion

		#region Read-Write

		protected override bool ReadInner(IniBase ini) => true;

		protected override bool WriteInner(IniBase ini, bool all) => true;

		#endregion

		public override void Validate() { }
	}
}
