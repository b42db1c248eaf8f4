namespace Ralvero.VALVARIO.Kernel
{
    /// <summary>画像判定の種別</summary>
    public enum ImageJudgeType
    {
        /// <summary>異常検知AI(差分判定)</summary>
        AnomalyDetectionAi,
        /// <summary>工具劣化判定</summary>
        ToolWear,
        /// <summary>切粉検知</summary>
        ChipDetection,
    }
}
