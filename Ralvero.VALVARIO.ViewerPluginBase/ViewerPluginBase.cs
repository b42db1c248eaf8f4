using System.Collections.Generic;
using Ralvero.Common.Data;
using Ralvero.VALVARIO.KMLib;
using Ralvero.VALVARIO.KMLib.ShareConfigs;

namespace Ralvero.VALVARIO.ViewerPluginBase
{
	/// <summary>
	/// Base of a viewer plug-in. The viewer finds each public, non-abstract subclass in the
	/// plug-in assemblies beside it, creates it, calls <see cref="Init"/>, shows its menu items, and
	/// calls <see cref="Term"/> when it ends. A plug-in that offers one of the viewer's optional
	/// functions (e.g. ShowCutResultOverlayForm) declares a public method of that name.
	/// </summary>
	public abstract class ViewerPluginBase
	{
		/// <summary>The plug-in's name (its assembly name by custom).</summary>
		public abstract string Name { get; }

		/// <summary>The plug-in's apps for the viewer's menu (null: none).</summary>
		public virtual IList<MenuItem> GetMenuItems() => null;

		/// <summary>Apps shown only in the experimental menu (null: none).</summary>
		public virtual IList<MenuItem> GetExperimentalMenuItems() => null;

		/// <summary>Starts the plug-in; false keeps it out of the viewer.</summary>
		public virtual bool Init() => true;

		/// <summary>Ends the plug-in.</summary>
		public virtual bool Term() => true;

		/// <summary>The plug-in's settings (null: none).</summary>
		public virtual ConfigBase GetConfig() => null;

		/// <summary>Reads a shared-settings file that belongs to this plug-in (null when it is not).</summary>
		public virtual DataShareConfigBase ReadShareConfig(string configGuid, string filePath) => null;

		/// <summary>Opens what a shared-settings file of this plug-in describes.</summary>
		public virtual void OpenFronShareConfig(DataShareConfigBase shareConfig)
		{
		}
	}
}
