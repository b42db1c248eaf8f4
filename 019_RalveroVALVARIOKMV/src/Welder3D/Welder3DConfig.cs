/*
 * Stores whether the 3D view follows the graph and its playback speed in percent. Validate brings
 * the speed into AnimeSpeedPerRange, 10 to 1000.
 */
using Ralvero.Common.Data;

namespace Ralvero.VALVARIO.KMV.Welder3D
{
	/// <summary>The 3D view's settings: whether it follows the graph, and the playback speed (percent).</summary>
	public class Welder3DConfig : ConfigBase
	{
		public bool CommEnable { get; set; }

		public int AnimeSpeedPer { get; set; } = 100;

		public Range<int> AnimeSpeedPerRange => Range.New(10, 1000);

		private IniFlow<Welder3DConfig> CreateFlow()
		{
			var f = new IniFlow<Welder3DConfig>(this);
			f.Add(x => x.CommEnable, false);
			// 100 is normal speed: Welder3DSeq scales elapsed time by AnimeSpeedPer / 100.
			f.Add(x => x.AnimeSpeedPer, 100);
			return f;
		}

		protected override bool ReadInner(IniBase ini) => CreateFlow().Read(ini);

		protected override bool WriteInner(IniBase ini, bool all) => CreateFlow().Write(ini, all);

		public override void Validate() => AnimeSpeedPer = AnimeSpeedPerRange.ValidateValue(AnimeSpeedPer);
	}
}
