/*
 * Gathers the local time, OS, runtime and machine facts as key=value lines and writes them to one
 * text file in a single call.
 */
using System;
using System.IO;

namespace Ralvero.VALVARIO.KMLib.KmUtils
{
	/// <summary>Records the PC's system information in the documents folder (for support).</summary>
	public static class PcOsInfoSeq
	{
		public static void WriteOsInfos()
		{
			var lines = new[]
			{
				"Date=" + DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss"),
				"OS=" + Environment.OSVersion,
				"Is64BitOS=" + Environment.Is64BitOperatingSystem,
				"MachineName=" + Environment.MachineName,
				"Runtime=" + Environment.Version,
				"ProcessorCount=" + Environment.ProcessorCount,
			};
			// WriteAllLines replaces any earlier OsInfo.txt, so only the latest call's lines
			// remain.
			File.WriteAllLines(Path.Combine(App.DocPath, "OsInfo.txt"), lines);
		}
	}
}
