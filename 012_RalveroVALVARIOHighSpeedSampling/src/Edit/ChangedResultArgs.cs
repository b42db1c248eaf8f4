/*
 * Event payload that tells Changed subscribers whether the edit ended by cancelling.
 */
using Ralvero.VALVARIO.KMLib.Work;
using GalleVio.SqlServerModel;

namespace Ralvero.VALVARIO.HighSpeedSamplingPlugin.Edit
{
    internal class ChangedResultArgs
    {
        public bool IsCancel { get; set; } = false;
    }
}
