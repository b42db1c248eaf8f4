using System.Collections.Generic;
using System.Linq;
using Ralvero.Common.Data;

namespace Ralvero.VALVARIO.OperationForecastPlugin.OperationForecast
{
    /// <summary>干渉発生・作業順番予測の設定: the machines, what is shown and the chart's range (hours before and after now).</summary>
    public class OperationForecastConfig : ConfigBase
    {
        public List<string> McIds { get; set; } = new List<string>();

        /// <summary>順番予測 (true) or 作業表 (false)</summary>
        public bool IsForecastMode { get; set; } = true;

        /// <summary>スケジュール表示</summary>
        public bool ChartVisible { get; set; } = true;

        /// <summary>表示範囲: hours before now</summary>
        public double ChartTimeMin { get; set; } = 1;

        /// <summary>表示範囲: hours after now</summary>
        public double ChartTimeMax { get; set; } = 8;

        public Range<double> ChartTimeRange => new Range<double>(0, 72, 0.5);

        /// <summary>The window's values when it sits on a dashboard.</summary>
        public AppValuesConfig AppValues { get; } = new AppValuesConfig();

        /// <summary>At least one machine is chosen.</summary>
        public bool IsValid => McIds.Any();

        private IniFlow<OperationForecastConfig> Flow
        {
            get
            {
                var flow = new IniFlow<OperationForecastConfig>(this);
                flow.Add(x => x.McIds, new List<string>());
                flow.Add(x => x.IsForecastMode, true);
                flow.Add(x => x.ChartVisible, true);
                flow.Add(x => x.ChartTimeMin, 1d);
                flow.Add(x => x.ChartTimeMax, 8d);
                flow.AddChildConfig(AppValues, nameof(AppValues));
                return flow;
            }
        }

        protected override bool ReadInner(IniBase ini) => Flow.Read(ini);

        protected override bool WriteInner(IniBase ini, bool all) => Flow.Write(ini, all);

        public override void Validate()
        {
            ChartTimeMin = ChartTimeRange.ValidateValue(ChartTimeMin);
            ChartTimeMax = ChartTimeRange.ValidateValue(ChartTimeMax);
        }
    }
}
