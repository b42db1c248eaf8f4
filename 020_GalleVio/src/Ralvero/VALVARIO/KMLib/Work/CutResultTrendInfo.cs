using System.Runtime.Serialization;
using Ralvero.VALVARIO.KMLib.Enums;

namespace Ralvero.VALVARIO.KMLib.Work
{
    /// <summary>
    /// One trend of a cut result, as the server lists them for a machine.
    /// </summary>
    [DataContract]
    public class CutResultTrendInfo
    {
        public CutResultTrendInfo()
        {
        }

        public CutResultTrendInfo(CutResultTrendType type)
        {
            TrendType = type;
        }

        /// <summary>トレンド種別(種別のないトレンドはnull)</summary>
        [DataMember]
        public CutResultTrendType? TrendType { get; set; }

        /// <summary>単位付きの名前 (the type's name where none is given, as for the trends of a trend.csv)</summary>
        [DataMember]
        public string NameWithUnit { get => string.IsNullOrEmpty(nameWithUnit) ? TrendType?.ToString() ?? "" : nameWithUnit; set => nameWithUnit = value; }

        private string nameWithUnit = "";

        /// <summary>異常値を示すトレンドか</summary>
        [DataMember]
        public bool IsAbnormalValue { get; set; }

        /// <summary>表示名(単位付きの名前、ないときは種別名)</summary>
        public string Name => string.IsNullOrEmpty(NameWithUnit) ? TrendType?.ToString() ?? "" : NameWithUnit;

        public override string ToString() => NameWithUnit;

        /// <summary>Two infos of the same trend are equal (each run's list makes its own; dictionaries keyed by them meet across runs).</summary>
        public override bool Equals(object obj)
            => obj is CutResultTrendInfo other && TrendType == other.TrendType && NameWithUnit == other.NameWithUnit && IsAbnormalValue == other.IsAbnormalValue;

        public override int GetHashCode() => (TrendType, NameWithUnit, IsAbnormalValue).GetHashCode();
    }
}
