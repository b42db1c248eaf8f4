using Ralvero.VALVARIO.KMLib.Work;
using Ralvero.VALVARIO.KMV.Forms;

namespace Ralvero.VALVARIO.KMV.Analysis
{
	/// <summary>
	/// The bottleneck search as the menu opens it: the settings of the last window opened from the
	/// menu (it writes them back when it closes); an open one is brought forward.
	/// </summary>
	public class MenuNeckProcessConfig : NeckProcessSearchConfig
	{
		public void Show(bool fromMenu)
		{
			if (Program.MainForm.ActivateMdiChild<NeckProcessSearchForm>()) return;
			NeckProcessSearchConfigMixIn.Show(this, fromMenu);
		}
	}
}

namespace Ralvero.VALVARIO.KMV
{
	using Ralvero.VALVARIO.KMLib.Work;
	using Ralvero.VALVARIO.KMV.Forms;

	public static class NeckProcessSearchConfigMixIn
	{
		/// <summary>Opens a bottleneck search with the settings (fromMenu: it keeps them for the menu when it closes).</summary>
		public static void Show(this NeckProcessSearchConfig config, bool fromMenu)
		{
			var form = new NeckProcessSearchForm(fromMenu);
			form.NeckProcessSearchConfig.CopyFrom(config);
			Program.AddChildForm(form);
		}
	}

	public static class CutResultMultiLoadEqualizeConfigMixIn
	{
		/// <summary>Opens the cutting-force equalisation over several runs with the settings.</summary>
		public static void Show(this CutResultMultiLoadEqualizeConfig config)
		{
			var form = new MultiLoadEqualizeForm();
			form.MultiLoadEqualizeConfig = config;
			Program.AddChildForm(form);
		}
	}
}
