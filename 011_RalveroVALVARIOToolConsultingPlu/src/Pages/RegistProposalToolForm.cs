/*
 * Lets the client register a proposed tool, under a number and a name, in the machine's edited
 * tool list. The name box is pre-filled from the proposal's comment, and OK runs Regist, which
 * reads the machine's tools, replaces any tool of the same number in the first path and writes the
 * list back.
 */
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using Ralvero.Common.Data;
using Ralvero.Common.UI;
using Ralvero.VALVARIO.KMLib.Forms;
using Ralvero.VALVARIO.KMLib.ToolConsultings;
using Ralvero.VALVARIO.KMLib.ToolRelated;
using Ralvero.VALVARIO.ViewerPluginBase;

namespace Ralvero.VALVARIO.ToolConsultingPlugin.Pages
{
	/// <summary>After a closed trial: adds the proposed tool to the machine's tool list (number and name).</summary>
	internal class RegistProposalToolForm : KmDialogBase
	{
		private readonly NumericUpDown numToolNo = new NumericUpDown { Dock = DockStyle.Top, Minimum = 1, Maximum = 9999, Value = 1 };
		private readonly TextBox txtName = new TextBox { Dock = DockStyle.Top };
		private readonly ConsultingSeq seq;

		public RegistProposalToolForm(ConsultingSeq seq, ToolConsultingProposalInfo proposal)
		{
			this.seq = seq;
			Text = ResStr(1);
			ClientSize = new Size(420, 170);
			StartPosition = FormStartPosition.CenterParent;
			// The first line of the comment becomes the name: "Ball end mill R3\nfor finishing"
			// gives "Ball end mill R3", and a null comment gives an empty name.
			txtName.Text = (proposal.Comment ?? "").Split('\n').FirstOrDefault()?.Trim() ?? "";
			pnlMain.Padding = new Padding(8);
			pnlMain.Controls.Add(txtName);
			pnlMain.Controls.Add(new Label { Dock = DockStyle.Top, Height = 22, Text = ResStr(3) });
			pnlMain.Controls.Add(numToolNo);
			pnlMain.Controls.Add(new Label { Dock = DockStyle.Top, Height = 22, Text = ResStr(2) });
			AddOkCancelButtons(() =>
			{
				var ok = false;
				// An error is shown by Skin.ExceptionMsg and leaves ok false, so the callback
				// reports failure.
				Skin.ExceptionMsg(() => ok = Regist());
				return ok;
			});
		}

		/// <summary>Writes the tool into the machine's tool list (a tool of the same number is replaced).</summary>
		internal bool Regist()
		{
			if (txtName.Text.IsNullOrWhiteSpace()) Program.ThrowException(ResStr(4));
			var db = Program.Viewer.DbManager;
			var mcId = seq.Info.Mc.McId;
			// The machine's tools are read first, so the write keeps the entries that are already
			// there.
			db.ReadTools(mcId);
			var tools = db.ToolInfos;
			// A machine with no paths gets a default one so that path 0 exists.
			if (tools.Paths.Count == 0) tools.AddDefaultPath();
			var items = tools.GetPathTools(0).Items;
			// Any tool with the same number is removed first, so the list keeps one tool per
			// number.
			items.RemoveAll(x => x.No == (int)numToolNo.TypedValue());
			items.Add(new Tool { No = (int)numToolNo.Value, Name = txtName.Text.Trim() });
			tools.Write(db.EditedToolsPath(mcId));
			Toast.Show(ResStr(5));
			return true;
		}

		private static string ResStr(int no) => ViewerPlugin.ResStr.Get(nameof(RegistProposalToolForm), no);
	}
}
