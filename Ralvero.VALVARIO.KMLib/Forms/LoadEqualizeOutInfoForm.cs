using System.Collections.Generic;
using System.Linq;
using System.Windows.Forms;
using Ralvero.Common.Data;
using Ralvero.VALVARIO.KMLib.Mc.PrgCommentInfos;

namespace Ralvero.VALVARIO.KMLib.Forms
{
	/// <summary>
	/// Shows the errors and warnings of the equalisation conditions before the programs are written;
	/// OK writes them (only when there is no error).
	/// </summary>
	public class LoadEqualizeOutInfoForm : KmDialogBase
	{
		private readonly TextBox txt = new TextBox { Dock = DockStyle.Fill, Multiline = true, ReadOnly = true, ScrollBars = ScrollBars.Both };

		public LoadEqualizeOutInfoForm()
		{
			pnlMain.Controls.Add(txt);
			ClientSize = new System.Drawing.Size(600, 400);
			AddOkCancelButtons(() => OutInfos.Values.All(x => x.Error.Count == 0));
			Load += (_, _) => txt.Lines = OutInfos.SelectMany(kv =>
				kv.Value.Error.Select(e => $"[{kv.Key}] Error: {e}").Concat(kv.Value.Warning.Select(w => $"[{kv.Key}] Warning: {w}"))).ToArray();
		}

		public object Config { get; set; }
		public Dictionary<int, LoadEqualizeOutInfo> OutInfos { get; set; } = new Dictionary<int, LoadEqualizeOutInfo>();
		public bool IsFileOutput { get; set; }
		public object OutputTarget { get; set; }
		public object ConflictInfos { get; set; }
		public List<string> PrgNames { get; set; } = new List<string>();
	}
}
