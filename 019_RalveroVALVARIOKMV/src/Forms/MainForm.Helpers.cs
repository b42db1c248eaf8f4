/*
 * Gives MainForm a short string.Format wrapper.
 */
namespace Ralvero.VALVARIO.KMV.Forms
{
	public partial class MainForm
	{
		private static string FormatStr(string format, params object[] args) => string.Format(format, args);
	}
}
