using System.IO;

namespace Ralvero.VALVARIO.KMLL.Properties
{
    /// <summary>
    /// The library's resources: the program list and TP listing that FtpSeq reads in place of the robot's FTP
    /// when Config.FtpDebug is set (embedded files beside this one).
    /// </summary>
    internal static class Resources
    {
        /// <summary>Program file names, one a line.</summary>
        internal static string DebugPrgNames => Ralvero.Common.SJis.Encoding.GetString(Read("DebugPrgNames.txt"));

        /// <summary>A TP program listing (.ls, Shift-JIS).</summary>
        internal static byte[] FanucRobotPg1 => Read("FanucRobotPg1.ls");

        static byte[] Read(string name)
        {
            using (var stream = typeof(Resources).Assembly.GetManifestResourceStream("Ralvero.VALVARIO.KMLL.Properties." + name))
            using (var mem = new MemoryStream())
            {
                stream.CopyTo(mem);
                return mem.ToArray();
            }
        }
    }
}
