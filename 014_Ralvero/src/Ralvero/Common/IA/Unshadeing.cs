using OpenCvSharp;
using OpenCvSharp.Extensions;
using Ralvero.Common.Data;

namespace Ralvero.Common.IA
{
    /// <summary>
    /// 影除去処理方法
    /// </summary>
    public enum UnshadeType
    {
        /// <summary>
        /// Median処理
        /// </summary>
        Median,

        /// <summary>
        /// Median処理3回
        /// </summary>
        Median3Iteration,

        /// <summary>
        /// Median処理5回
        /// </summary>
        Median5Iteration,

        /// <summary>
        /// BlurX
        /// </summary>
        BlurX,
    }

    /// <summary>
    /// 影除去結果種別
    /// </summary>
    public enum UnshadeResultType
    {
        /// <summary>
        /// 白取得
        /// </summary>
        White,

        /// <summary>
        /// 黒取得
        /// </summary>
        Black,

        /// <summary>
        /// 白+黒取得
        /// </summary>
        Both,
    }
}
