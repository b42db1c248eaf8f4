/*
 * Extension helpers over the server models: one casts a machine state's raw State value to
 * OperationType, the other tells whether a stop has processing on both sides.
 */
using GalleVio.AzureDb;
using GalleVio.Mobile;
using Ralvero.VALVARIO.KMLib;

namespace Ralvero.VALVARIO.ToolLifeMonitor
{
    internal static class ModelMixIn
    {
        /// <summary>設備の稼働状態</summary>
        public static OperationType OperationType(this McStateDetail state) => (OperationType)state.State;

        /// <summary>停止の前後がどちらも加工か (a stop between two runs)</summary>
        public static bool NextAndPrevIsProcess(this AggregateProcessStop stop) => stop.PrevIsProcess && stop.NextIsProcess;
    }
}
