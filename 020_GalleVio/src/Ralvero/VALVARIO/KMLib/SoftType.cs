/*
 * Kinds of software: Viewer is 0 and Logger is 1.
 */
namespace Ralvero.VALVARIO.KMLib
{
    /// <summary>ソフトの種類</summary>
    public enum SoftType
    {
        Viewer = 0,
        Logger,
    }
}
