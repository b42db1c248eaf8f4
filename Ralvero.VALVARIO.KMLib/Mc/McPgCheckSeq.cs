using System.Collections.Generic;
using System.Windows.Forms;
using Ralvero.VALVARIO.KMLib.Forms;
using Ralvero.VALVARIO.KMLib.Mc.PrgCommentInfos;
using Ralvero.VALVARIO.KMLib.Work;
using Ralvero.VALVARIO.KMLib.WorkMaterials;

namespace Ralvero.VALVARIO.KMLib.Mc
{
	/// <summary>Before the equalisation writes programs: asks for the comment written at their top.</summary>
	public static class McPgCheckSeq
	{
		/// <summary>
		/// For a file output, asks for the comment of the programs (false when cancelled); a calculation
		/// writes nothing and needs none.
		/// </summary>
		public static (bool, OutPgCommentInfo) CheckPrgCommentInfo(IWin32Window owner, bool fileOutput, List<string> prgNames, ICutResult result, WorkMaterialSelectArgs args)
		{
			if (fileOutput == false) return (true, null);

			var comment = "";
			var prompt = string.Format(ResStr(1), string.Join(",", prgNames));
			if (InputBox.Show(prompt, ResStr(2), ref comment) != DialogResult.OK) return (false, null);

			return (true, new OutPgCommentInfo { Comment = comment.Trim() });
		}

		private static string ResStr(int no) => App.ResStr?.Get(nameof(McPgCheckSeq), no) ?? "";
	}
}
