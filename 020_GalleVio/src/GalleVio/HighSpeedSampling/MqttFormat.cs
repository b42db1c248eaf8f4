namespace GalleVio.HighSpeedSampling
{
    using Ralvero.Common.Data;

    /// <summary>MQTT形式種別</summary>
    public enum MqttFormat
    {
        /// <summary>GEM CPU</summary>
        [KeyValue("Name", "GEM CPU")]
        GemCpu = 0,
    }
}
