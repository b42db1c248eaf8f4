/*
 * Shows one page in a dialog without a navigation frame: the page gets the workflow but no frame,
 * runs its navigation hook when the dialog loads, and OK reports success only when GoForward
 * returns true without an error.
 */
using System.Drawing;
using System.Windows.Forms;
using Ralvero.Common.Data;
using Ralvero.VALVARIO.KMLib.Forms;
using Ralvero.VALVARIO.ViewerPluginBase;

namespace Ralvero.VALVARIO.ToolConsultingPlugin.Pages
{
	/// <summary>Shows one page as a dialog: OK takes what the page holds (<see cref="PageBase.GoForward"/>).</summary>
	internal class SinglePageForm : KmDialogBase
	{
		public SinglePageForm(ConsultingSeq seq, PageBase page)
		{
			Text = Program.Name;
			ClientSize = new Size(640, 480);
			StartPosition = FormStartPosition.CenterParent;
			page.Seq = seq;
			page.Dock = DockStyle.Fill;
			pnlMain.Controls.Add(page);
			AddOkCancelButtons(() =>
			{
				var ok = false;
				Skin.ExceptionMsg(() => ok = page.GoForward());
				return ok;
			});
			Load += (_, _) => page.OnNavigating();
		}
	}
}
