/*
 * Holds the good and bad operation-rate limits as a config section, read from and written to an
 * INI file through IniFlow.
 */
using Ralvero.Common.Data;

namespace GalleVio.OperationRates
{
    /// <summary>稼働率のしきい値: これ以上は良い、これ未満は悪い(%)</summary>
    public class OperationRateThreshold : ConfigBase
    {
        /// <summary>良いとする下限(%)</summary>
        public double Good { get; set; } = 80;

        /// <summary>悪いとする上限(%)</summary>
        public double Bad { get; set; } = 50;

        /// <summary>
        /// Built anew on each access, registering both properties with the same 80 and 50 as their
        /// initializers.
        /// </summary>
        private IniFlow<OperationRateThreshold> Flow
        {
            get
            {
                var flow = new IniFlow<OperationRateThreshold>(this);
                flow.Add(x => x.Good, 80.0);
                flow.Add(x => x.Bad, 50.0);
                return flow;
            }
        }

        protected override bool ReadInner(IniBase ini) => Flow.Read(ini);

        protected override bool WriteInner(IniBase ini, bool all) => Flow.Write(ini, all);
    }
}
