using Ralvero.Common.Data;

namespace Ralvero.VALVARIO.KMLL.Configs
{
    /// <summary>Where the FFT input comes from: the sampled CSV files, or the AD device's channels.</summary>
    public enum FftInputMode
    {
        [KeyValue("Name", 11)]
        Csv,
        [KeyValue("Name", 12)]
        AD,
    }

    /// <summary>Value taken from a selected frequency range.</summary>
    public enum FftSelectRangeMeasType
    {
        [KeyValue("Name", 21)]
        Max,
        [KeyValue("Name", 22)]
        Average,
    }
}
