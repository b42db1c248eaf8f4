using System.Collections.Generic;
using System.Linq;
using Ralvero.Common.Data;
using Ralvero.VALVARIO.KMLib.Enums;

namespace Ralvero.VALVARIO.AndonPlugin.Data
{
    /// <summary>
    /// 温湿度計の表示設定: the Y axis of the temperature and humidity graphs (auto or a fixed range) and which
    /// temperature / humidity values are shown.
    /// </summary>
    public class ThermometerViewConfig : ConfigBase
    {
        /// <summary>温度グラフY軸オート</summary>
        public bool IsTempAutoScale { get; set; } = true;
        /// <summary>温度グラフY軸最小[℃]</summary>
        public double TempYAxisMin { get; set; } = 0;
        /// <summary>温度グラフY軸最大[℃]</summary>
        public double TempYAxisMax { get; set; } = 50;
        public Range<double> TempYAxisMinRange => new Range<double>(-50, TempYAxisMax - 1, 0.1);
        public Range<double> TempYAxisMaxRange => new Range<double>(TempYAxisMin + 1, 150, 0.1);

        /// <summary>湿度グラフY軸オート</summary>
        public bool IsHumiAutoScale { get; set; } = true;
        /// <summary>湿度グラフY軸最小[%]</summary>
        public double HumiYAxisMin { get; set; } = 0;
        /// <summary>湿度グラフY軸最大[%]</summary>
        public double HumiYAxisMax { get; set; } = 100;
        public Range<double> HumiYAxisMinRange => new Range<double>(0, HumiYAxisMax - 1, 0.1);
        public Range<double> HumiYAxisMaxRange => new Range<double>(HumiYAxisMin + 1, 100, 0.1);

        /// <summary>値ごとの表示有無 (every temperature and humidity value, shown by default)</summary>
        public Dictionary<CutResultTrendType, bool> Visibles { get; } =
            EnumMixIn.GetAll<CutResultTrendType>().Where(x => x.IsTemperatureN() || x.IsHumidityN()).ToDictionary(x => x, x => true);

        private IniFlow<ThermometerViewConfig> Flow
        {
            get
            {
                var flow = new IniFlow<ThermometerViewConfig>(this);
                flow.Add(x => x.IsTempAutoScale, true);
                flow.Add(x => x.TempYAxisMin, 0d);
                flow.Add(x => x.TempYAxisMax, 50d);
                flow.Add(x => x.IsHumiAutoScale, true);
                flow.Add(x => x.HumiYAxisMin, 0d);
                flow.Add(x => x.HumiYAxisMax, 100d);
                flow.AddDictionary(Visibles, nameof(Visibles));
                return flow;
            }
        }

        protected override bool ReadInner(IniBase ini) => Flow.Read(ini);

        protected override bool WriteInner(IniBase ini, bool all) => Flow.Write(ini, all);

        /// <summary>Keeps each axis end inside its range (the maximum first, so that the minimum stays below it).</summary>
        public override void Validate()
        {
            TempYAxisMax = TempYAxisMaxRange.ValidateValue(TempYAxisMax);
            TempYAxisMin = TempYAxisMinRange.ValidateValue(TempYAxisMin);
            HumiYAxisMax = HumiYAxisMaxRange.ValidateValue(HumiYAxisMax);
            HumiYAxisMin = HumiYAxisMinRange.ValidateValue(HumiYAxisMin);
        }
    }
}
