/*
 * Names the edit pages: process and path selection, sampling and threshold settings.
 */
namespace Ralvero.VALVARIO.HighSpeedSamplingPlugin
{
    internal enum EditType
    {
        ProcessSelect,
        PathSelect,
        SamplingSetting,
        ThresholdSetting,
    }
}
