namespace Ralvero.VALVARIO.NcLib
{
    /// <summary>Settings of the alarm prediction (KMLL's AiAlarmConfig).</summary>
    public interface IAiAlarmConfig
    {
        /// <summary>機能を使用する</summary>
        bool Enabled { get; }
    }
}
