namespace Ralvero.VALVARIO.KMLL.Configs
{
    using Ralvero.Common.Data;
    using Ralvero.VALVARIO.Kernel;
    /// <summary>
    /// 画像判定差分結果ファイル種別
    /// </summary>
    public enum ImageJudgeFileType
    {
        /// <summary>
        /// 差分判定の比較画像
        /// </summary>
        [KeyValue("Name", 1),
        KeyValue("ImageJudgeType", ImageJudgeType.AnomalyDetectionAi)] //差分判定の比較画像
        AnomalyDetectionAi_Src,

        /// <summary>
        /// 差分判定のオーバーレイ差分画像
        /// </summary>
        [KeyValue("Name", 2),
        KeyValue("ImageJudgeType", ImageJudgeType.AnomalyDetectionAi)] //差分判定のオーバーレイ差分画像
        AnomalyDetectionAi_Overlay,

        /// <summary>
        /// 差分判定の判定合否結果合否
        /// </summary>
        [KeyValue("Name", 3),
        KeyValue("ImageJudgeType", ImageJudgeType.AnomalyDetectionAi)] //異常検知差分の判定合否結果合否
        AnomalyDetectionAi_Judge,

        /// <summary>
        /// 工具劣化判定画像判定領域部の膨張縮小処理前の補正画像
        /// </summary>
        [KeyValue("Name", 4),
        KeyValue("ImageJudgeType", ImageJudgeType.ToolWear)] //工具劣化判定画像判定領域部の膨張縮小処理前の補正画像
        ToolWear_BeforeBinary,

        /// <summary>
        /// 工具劣化判定画像判定領域部の膨張縮小処理後の補正画像
        /// </summary>
        [KeyValue("Name", 5),
        KeyValue("ImageJudgeType", ImageJudgeType.ToolWear)] //工具劣化判定画像判定領域部の膨張縮小処理後の補正画像
        ToolWear_AfterBinary,

        /// <summary>
        /// 切粉検知判定合否結果
        /// </summary>
        [KeyValue("Name", 6),
        KeyValue("ImageJudgeType", ImageJudgeType.ChipDetection)] //切粉検知判定欠けの判定結果
        ChipDetection_Result,

        /// <summary>
        /// 切粉検知判定エッジ検出
        /// </summary>
        [KeyValue("Name", 7),
        KeyValue("ImageJudgeType", ImageJudgeType.ChipDetection)] //切粉検知エッジ検出結果
        ChipDetection_TestEdge,


    }
}
