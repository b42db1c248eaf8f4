using System;
using System.Collections.Generic;
using System.Windows.Forms;
using Ralvero.Common;
using Ralvero.Common.Data;
using Ralvero.Common.UI;
using Ralvero.VALVARIO.KMLib.CutResults;

namespace Ralvero.VALVARIO.KMVL
{
	/// <summary>What the library's windows need of the running viewer.</summary>
	public interface IViewerBase
	{
		/// <summary>The product name of the viewer.</summary>
		string Name { get; }

		/// <summary>The string table of the viewer.</summary>
		ResString ResStr { get; }

		/// <summary>The graph items the user set up for cut results (order, colour, scale).</summary>
		List<CutResultGraphDisplayItem> ConfigGraphItem();
	}

	/// <summary>
	/// The library's entry to the running viewer; the viewer sets <see cref="Viewer"/> when it
	/// loads its plug-ins.
	/// </summary>
	public static class Program
	{
		public static IViewerBase Viewer { get; set; }

		public static string Name => Viewer?.Name ?? Application.ProductName;

		public static ResString ResStr => Viewer?.ResStr;

		public static bool IsDesignMode => System.ComponentModel.LicenseManager.UsageMode == System.ComponentModel.LicenseUsageMode.Designtime;

		public static MsgBoxButtons ShowErrMsgBox(string message) => ShowErrMsgBox(message, MsgBoxButtons.OK);

		public static MsgBoxButtons ShowErrMsgBox(string message, MsgBoxButtons buttons)
			=> MsgBox.Show(message, Name, buttons, MessageBoxIcon.Error);

		public static MsgBoxButtons ShowErrMsgBox(Exception x) => ShowErrMsgBox(x?.Message ?? "");
	}
}
