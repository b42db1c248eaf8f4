namespace GalleVio.EnOceans
{
    /// <summary>EnOceanセンサの種類(名前は文字列表の "EnOceanSensorType" 節の番号)</summary>
    public enum EnOceanSensorType
    {
        /// <summary>温度</summary>
        Thermometer = 0,
        /// <summary>湿度</summary>
        Hygrometer,
        /// <summary>スイッチ</summary>
        Switch,
        /// <summary>開閉</summary>
        Contact,
    }
}

// The names are asked for where GalleVio.Enums is imported (the mail notification settings).
namespace GalleVio.Enums
{
    using GalleVio.EnOceans;

    public static class EnOceanSensorTypeMixIn
    {
        /// <summary>表示名(文字列表にないときは列挙名)</summary>
        public static string Name(this EnOceanSensorType type)
        {
            var name = PipeApp.ResStr.Get(nameof(EnOceanSensorType), (int)type);
            return string.IsNullOrEmpty(name) ? type.ToString() : name;
        }
    }
}
