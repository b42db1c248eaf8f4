/*
 * Tells a work entry from a process-end entry, using fixed integer values.
 */
using Ralvero.VALVARIO.KMLib.OperationForecasts;

namespace Ralvero.VALVARIO.OperationForecastPlugin
{
    enum WorkType
    {
        Work = 0,
        ProcessEnd = 1
    }
}
