namespace Ralvero.Common.Device
{
    /// <summary>
    /// プロファイラ通信種別
    /// </summary>
    public enum ProfilerLjCommType
    {
        /// <summary>
        /// USB
        /// </summary>
        Usb = 0,

        /// <summary>
        /// LAN
        /// </summary>
        Lan = 1,
    }
}
