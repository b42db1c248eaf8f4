/*
 * Lists the trend channels recorded with a cut result and adds checks that group them:
 * acceleration channels, the subset that allows FFT, the numbered temperature and humidity
 * sensors, and the mapping of acceleration AE to AE. The temperature and humidity checks compare
 * by declaration order, so each group of four must stay together and in order.
 */
namespace Ralvero.VALVARIO.KMLib.Enums
{
    /// <summary>
    /// Trend values recorded with a cut result (feed, spindle, load, acceleration and position channels).
    /// </summary>
    public enum CutResultTrendType
    {
        /// <summary>送り速度</summary>
        FeedRate,
        /// <summary>モーダルF</summary>
        ModalF,
        /// <summary>回転当たり送り</summary>
        FeedRatePerRev,
        /// <summary>モーダルF(回転当たり)</summary>
        ModalFRev,
        /// <summary>モーダルF(指令値)</summary>
        ModalFRaw,
        /// <summary>主軸回転数</summary>
        MainAxisRev,
        /// <summary>モーダルS</summary>
        ModalS,
        /// <summary>モーダルS(周速)</summary>
        ModalSMPerMin,
        /// <summary>モーダルS(指令値)</summary>
        ModalSRaw,
        /// <summary>主軸速度</summary>
        SpindleSpeed,
        /// <summary>送り軸F</summary>
        FeedF,
        /// <summary>送り軸S</summary>
        FeedS,
        /// <summary>カッター送り速度</summary>
        ItemCutterFeedRate,
        /// <summary>主軸負荷</summary>
        MSPINDLE,
        SPWG,
        SPWK,
        AVFT,
        FDMD,
        /// <summary>AE</summary>
        Ae,
        /// <summary>加速度AE</summary>
        AccAe,
        /// <summary>
        /// AccX, AccY and AccZ count as acceleration for both IsAcc and IsAccFft, while AccAe
        /// passes IsAcc only.
        /// </summary>
        AccX,
        AccY,
        AccZ,
        PX,
        PY,
        PZ,
        /// <summary>コンベア</summary>
        Conveyor,
        /// <summary>温度1～4 (温湿度計)</summary>
        Temperature1,
        /// <summary>
        /// IsTemperatureN tests the range Temperature1 to Temperature4, so a member added between
        /// them would count as a temperature too.
        /// </summary>
        Temperature2,
        Temperature3,
        Temperature4,
        /// <summary>湿度1～4 (温湿度計)</summary>
        Humidity1,
        /// <summary>
        /// The same range rule holds for Humidity1 to Humidity4 in IsHumidityN.
        /// </summary>
        Humidity2,
        Humidity3,
        Humidity4,
    }

    /// <summary>
    /// Example: BaseType maps AccAe to Ae and returns every other value, such as AccX or Ae itself,
    /// unchanged.
    /// </summary>
    public static class CutResultTrendTypeMixIn
    {
        /// <summary>加速度のトレンドか</summary>
        public static bool IsAcc(this CutResultTrendType type)
            => type == CutResultTrendType.AccX || type == CutResultTrendType.AccY || type == CutResultTrendType.AccZ || type == CutResultTrendType.AccAe;

        /// <summary>周波数解析(FFT)ができる加速度のトレンドか</summary>
        public static bool IsAccFft(this CutResultTrendType type)
            => type == CutResultTrendType.AccX || type == CutResultTrendType.AccY || type == CutResultTrendType.AccZ;

        /// <summary>温度(温度1～4)のトレンドか</summary>
        public static bool IsTemperatureN(this CutResultTrendType type)
            => type >= CutResultTrendType.Temperature1 && type <= CutResultTrendType.Temperature4;

        /// <summary>湿度(湿度1～4)のトレンドか</summary>
        public static bool IsHumidityN(this CutResultTrendType type)
            => type >= CutResultTrendType.Humidity1 && type <= CutResultTrendType.Humidity4;

        /// <summary>元になるトレンド(加速度AEはAE、それ以外はそのもの)</summary>
        public static CutResultTrendType BaseType(this CutResultTrendType type)
            => type == CutResultTrendType.AccAe ? CutResultTrendType.Ae : type;
    }
}
