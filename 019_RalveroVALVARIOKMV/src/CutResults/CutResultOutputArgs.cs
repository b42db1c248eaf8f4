/*
 * Holds settings for a cut-result output: save path, output span and two enabling flags.
 */
namespace Ralvero.VALVARIO.KMV.CutResults
{
    class CutResultOutputArgs
    {
        public string SavePath { get; set; }
        public double OutputSpan { get; set; }
        public bool MacroEnabled { get; set; }
        public bool HighSamplingOutEnabled { get; set; }
    }
}
