/*
 * Identifies one process by part number, process name and main program. EqualsInfo calls two
 * identities the same process only when all three strings match exactly, with case counted.
 */
namespace GalleVio.AutomaticProductionLoads
{
    /// <summary>加工の識別 (part number, process name and main program)</summary>
    public interface IProcessInfo
    {
        string PartsNum { get; }
        string ProcessName { get; }
        string MainProgramName { get; }
    }

    public static class IProcessInfoMixIn
    {
        /// <summary>同じ加工か</summary>
        public static bool EqualsInfo(this IProcessInfo x, IProcessInfo y)
            => x.PartsNum == y.PartsNum && x.ProcessName == y.ProcessName && x.MainProgramName == y.MainProgramName;
    }
}
