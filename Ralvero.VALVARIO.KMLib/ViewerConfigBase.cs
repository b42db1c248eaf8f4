using Ralvero.Common.Data;
using Ralvero.VALVARIO.KMLib.Work;

namespace Ralvero.VALVARIO.KMLib
{
	/// <summary>The part of the viewer's settings that its libraries and plug-ins read.</summary>
	public abstract class ViewerConfigBase : ConfigBase
	{
		/// <summary>Developer mode: shows hidden apps and all servers.</summary>
		public bool DeveloperDebug { get; set; }

		/// <summary>The user's settings of load results (period, graph…).</summary>
		public LoadResultConfig LoadResultConfig { get; } = new LoadResultConfig();

		/// <summary>The user's mail address.</summary>
		public abstract string UserMailAddress { get; }
	}
}
