using Ralvero.Common;

namespace Ralvero.VALVARIO.KMLib
{
    /// <summary>
    /// What the KMLib models held in this library need of their program: its string table (the library's own).
    /// Internal, so that it never meets the Program class of KMLib itself.
    /// </summary>
    internal static class Program
    {
        public static ResString ResStr => GalleVio.PipeApp.ResStr;
    }
}
