/*
 * Clones a ConfigBase as its own type and swaps the contents of two configs in place.
 */
namespace Ralvero.Common.Data
{
	public static class ConfigBaseMixIn
	{
		#region Operation

		public static TConfig CloneAndCast<TConfig>(this TConfig config) where TConfig : ConfigBase => config.Clone() as TConfig;

		public static void Swap<TConfig>(this TConfig config1, TConfig config2) where TConfig : ConfigBase
		{
			// config1 is cloned first because the next line overwrites it.
			var clone1 = config1.CloneAndCast();
			config1.CopyFrom(config2);
			config2.CopyFrom(clone1);
		}

		#endregion
	}
}
