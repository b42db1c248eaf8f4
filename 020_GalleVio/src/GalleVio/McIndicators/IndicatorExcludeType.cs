namespace GalleVio.McIndicators
{
    using Ralvero.Common.Data;

    /// <summary>負荷指標 除外形態種別</summary>
    public enum IndicatorExcludeType
    {
        /// <summary>上限下限共</summary>
        [KeyValue("Name", 1)]
        All = 0,
        /// <summary>（閾値上限）上限のみ</summary>
        [KeyValue("Name", 2)]
        UpperOnly,
        /// <summary>（閾値下限）下限のみ</summary>
        [KeyValue("Name", 3)]
        LowerOnly
    }
}
