/*
 * Two-way judgement of an AI alarm: Ok is 0 and Ng is 1.
 */
namespace GalleVio.Ai
{
    /// <summary>AIアラームの判定区分</summary>
    public enum AiAlarmResultType
    {
        Ok = 0,
        Ng,
    }
}
