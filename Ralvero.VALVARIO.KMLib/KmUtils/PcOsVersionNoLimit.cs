using System;
using System.Windows.Forms;
using Ralvero.Common.UI;

namespace Ralvero.VALVARIO.KMLib.KmUtils
{
	/// <summary>Warns when the PC's operating system is older than the viewer supports.</summary>
	public static class PcOsVersionNoLimit
	{
		/// <summary>Windows 10 (NT 10.0) is the oldest Windows the viewer supports.</summary>
		public static readonly Version MinimumWindows = new Version(10, 0);

		public static void CheckAndShowMsg()
		{
			var os = Environment.OSVersion;
			if (os.Platform == PlatformID.Win32NT && os.Version < MinimumWindows)
			{
				MsgBox.Show("Windows " + os.Version + " is not supported. Please update the OS.", Application.ProductName,
					MsgBoxButtons.OK, MessageBoxIcon.Warning);
			}
		}
	}
}
