using Microsoft.Win32;

namespace Ralvero.VALVARIO.KMV
{
	/// <summary>Settings of the PC the viewer changes for the user (the Windows registry of the user).</summary>
	public static class AdminFuncSeq
	{
		private const string WindowMetricsKey = @"HKEY_CURRENT_USER\Control Panel\Desktop\WindowMetrics";

		/// <summary>Sets the width of the scroll bars (the registry value Windows takes at the next sign-in).</summary>
		public static void SetScrollWidth(int value)
		{
			Registry.SetValue(WindowMetricsKey, "ScrollWidth", value.ToString(), RegistryValueKind.String);
		}
	}
}
