using Ralvero.VALVARIO.KMV.Forms;

namespace Ralvero.VALVARIO.KMV.Analysis
{
	/// <summary>Opens the bottleneck search (one window; an open one is brought forward).</summary>
	public class MenuNeckProcessConfig
	{
		public void Show(bool searchEnabled)
		{
			if (Program.MainForm.ActivateMdiChild<NeckProcessSearchForm>()) return;
			Program.AddChildForm(new NeckProcessSearchForm());
		}
	}
}
