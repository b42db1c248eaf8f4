namespace GalleVio.ServiceArgses
{
    /// <summary>温度センサー位置種別</summary>
    public enum EnOceanSensorLocationType
    {
        /// <summary>写真</summary>
        Photo = 0,

        /// <summary>個別設定</summary>
        Manual,
    }
}
