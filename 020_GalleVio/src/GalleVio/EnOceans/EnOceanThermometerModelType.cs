namespace GalleVio.EnOceans
{
    using Ralvero.Common.Data;

    /// <summary>温度・湿度センサーモデル種別</summary>
    public enum EnOceanThermometerModelType
    {
        /// <summary>Ermine ETB-RHT</summary>
        [KeyValue("Name", "ERMINE ETB-RHT")]
        [KeyValue("ImageFileName", "EnOceanThermometer.png")]
        Ermine_EtbRht = 0,

        /// <summary>Watty Hyhu-3J-V</summary>
        [KeyValue("Name", "WATTY HYHU-3J-V")]
        [KeyValue("ImageFileName", "EnOceanThermometer_Hyhu3JV.png")]
        Watty_Hyhu3JV = 1,
    }
}
