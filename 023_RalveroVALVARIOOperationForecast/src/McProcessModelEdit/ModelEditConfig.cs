/*
 * Holds the machine and the process whose model is edited, and stores them as plain ini values. A
 * read replaces Mc and Process with new objects that hold only the stored keys. A write stores
 * each key, and stores an empty string when its object is null. Validate then fills in the full
 * machine record once only the id has been read.
 */
using GalleVio;
using Ralvero.Common.Data;
using Ralvero.VALVARIO.KMLib;

namespace Ralvero.VALVARIO.OperationForecastPlugin.McProcessModelEdit
{
    /// <summary>加工モデル編集の設定: the machine and the process whose model is edited.</summary>
    public class ModelEditConfig : ConfigBase
    {
        public MachineInfo Mc { get; set; } = new MachineInfo();

        public PipeProcessInfo Process { get; set; } = new PipeProcessInfo();

        /// <summary>A machine is chosen.</summary>
        public bool IsValid => (Mc?.McId).IsNullOrEmpty().Not();

        /// <summary>
        /// Each get builds a new flow, and its read and write actions share that flow's Ini.
        /// </summary>
        private IniFlow<ModelEditConfig> Flow
        {
            get
            {
                var flow = new IniFlow<ModelEditConfig>(this);
                flow.AddRead(() =>
                {
                    // Only McId is stored, so Name stays empty until Validate looks the machine
                    // up.
                    Mc = new MachineInfo() { McId = flow.Ini.GetValue("McId", "") };
                    Process = new PipeProcessInfo()
                    {
                        ProcessKey = flow.Ini.GetValue("ProcessKey", ""),
                        PartsNum = flow.Ini.GetValue("PartsNum", ""),
                        ProcessName = flow.Ini.GetValue("ProcessName", ""),
                        PrgName = flow.Ini.GetValue("PrgName", ""),
                    };
                });
                flow.AddWrite(() =>
                {
                    // Writing empty strings for null objects means a later read gives objects with
                    // empty fields, not null.
                    flow.Ini.SetValue("McId", Mc?.McId ?? "");
                    flow.Ini.SetValue("ProcessKey", Process?.ProcessKey ?? "");
                    flow.Ini.SetValue("PartsNum", Process?.PartsNum ?? "");
                    flow.Ini.SetValue("ProcessName", Process?.ProcessName ?? "");
                    flow.Ini.SetValue("PrgName", Process?.PrgName ?? "");
                });
                return flow;
            }
        }

        protected override bool ReadInner(IniBase ini) => Flow.Read(ini);

        protected override bool WriteInner(IniBase ini, bool all) => Flow.Write(ini, all);

        /// <summary>A machine read from the settings gets its full record from the viewer's list.</summary>
        public override void Validate()
        {
            if (IsValid && Mc.Name.IsNullOrEmpty())
            {
                // If there is no viewer, or it returns null, the record that holds only the id is
                // kept.
                Mc = ViewerPluginBase.Program.Viewer?.GetMachineInfo(Mc.McId) ?? Mc;
            }
        }
    }
}
