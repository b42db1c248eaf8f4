using System.Collections.Generic;
using System.Linq;
using GalleVio;
using Ralvero.VALVARIO.KMLib;
using Ralvero.VALVARIO.ViewerPluginBase;

namespace Ralvero.VALVARIO.HighSpeedSamplingPlugin.Services
{
    /// <summary>What the plug-in asks of the viewer about machines.</summary>
    internal static class Service
    {
        /// <summary>The machines whose settings can be edited: the user's machine tools.</summary>
        public static List<MachineInfo> GetMachineInfos()
            => Program.Viewer.GetMachineInfos(false).Where(x => x.MajorType.IsMc()).ToList();

        /// <summary>
        /// Whether the machine's CNC is a FANUC one, which can measure its own axes (the McUnit
        /// source); other machines measure through the AD unit only.
        /// </summary>
        public static bool IsValidFanucType(MachineInfo mcInfo)
            => mcInfo != null && mcInfo.MajorType.IsMc() && (mcInfo.CncType ?? "").Trim().ToUpperInvariant().StartsWith("FANUC");
    }
}
