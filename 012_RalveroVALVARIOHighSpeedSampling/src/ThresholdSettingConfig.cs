/*
 * Holds one threshold config per axis that passes the current device's check and writes back to
 * the edit item whether any of them has a threshold enabled. InitConfigs must run before Validate,
 * since Validate reads only the list it built.
 */
using Ralvero.Common.Data;
using System.Collections.Generic;
using System.Linq;

namespace Ralvero.VALVARIO.HighSpeedSamplingPlugin
{
    /// <summary>
    /// 追加設定画面の制御シーケンスを管理する。
    /// </summary>
    internal class ThresholdSettingSeq
    {
        private readonly Edit.EditSeq _editSeq;

        internal List<ThresholdSettingConfig> ThresholdSettingConfigs { get; set; } = new();

        public ThresholdSettingSeq(Edit.EditSeq editSeq)
        {
            _editSeq = editSeq;
        }

        /// <summary>
        /// 設定から設定値のリストを構築する。
        /// </summary>
        public void InitConfigs()
        {
            // A fresh list on each call keeps configs from an earlier device or axis set from
            // piling up.
            ThresholdSettingConfigs = new();
            foreach (var x in _editSeq.EditItem.AxisDetails)
            {
                // Same per-axis check that SamplingSettingSeq.Validate uses, so only axes that
                // count as valid there get a config.
                if (x.CheckValid(_editSeq.EditItem.MeasDevice).Not()) continue;
                ThresholdSettingConfigs.Add(new ThresholdSettingConfig() { AxisDetail = x });
            }
        }

        public bool Validate()
        {
            // With an empty list Any is false, so the flag is cleared; the method itself never
            // reports failure.
            _editSeq.EditItem.IsEnabledThreshold = ThresholdSettingConfigs.Any(x => x.AxisDetail.IsEnabledThreshold);
            return true;
        }
    }

    internal class ThresholdSettingConfig
    {
        public bool GraphVisible { get; set; } = true;
        public GalleVio.SqlServerModel.AxisDetail AxisDetail { get; set; } = new();
    }
}
