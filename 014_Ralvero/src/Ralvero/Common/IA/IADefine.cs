using System;
using Ralvero.Common.Data;
using OpenCvSharp;

namespace Ralvero.Common.IA
{
    /// <summary>
    /// グレー種別
    /// </summary>
    public enum GrayType
    {
        /// <summary>
        /// Max
        /// </summary>
        V,
        /// <summary>
        /// Hue
        /// </summary>
        H,
        /// <summary>
        /// Saturate
        /// </summary>
        S,
        /// <summary>
        /// R
        /// </summary>
        R,
        /// <summary>
        /// G
        /// </summary>
        G,
        /// <summary>
        /// B
        /// </summary>
        B,
        /// <summary>
        /// X
        /// </summary>
        X,
        /// <summary>
        /// Y
        /// </summary>
        Y,
        /// <summary>
        /// Z
        /// </summary>
        Z,
    }

    /// <summary>
    /// マスク加工方式
    /// </summary>
    public enum MaskProcessingMode
    {
        /// <summary>
        /// 元画像
        /// </summary>
        SrcImg,

        /// <summary>
        /// 黒
        /// </summary>
        Black,

        /// <summary>
        /// 白
        /// </summary>
        White,

        /// <summary>
        /// マスク黒平均
        /// </summary>
        MaskBlackAvg,

        /// <summary>
        /// マスク白平均
        /// </summary>
        MaskWhiteAvg,
    }

    /// <summary>
    /// 輪郭整列
    /// </summary>
    public enum ContourSortItem
    {
        /// <summary>
        /// なし
        /// </summary>
        None,

        /// <summary>
        /// 面積
        /// </summary>
        Area,

        /// <summary>
        /// 真円度
        /// </summary>
        Roundness,

        /// <summary>
        /// 体積
        /// </summary>
        Volume,
    }

    /// <summary>
    /// 寸法計測
    /// </summary>
    public enum LengthMeasDetectType
    {
        /// <summary>
        /// 白
        /// </summary>
        White,

        /// <summary>
        /// 黒
        /// </summary>
        Black,

        /// <summary>
        /// 両方
        /// </summary>
        Both,
    }

    /// <summary>
    /// 論理演算種別
    /// </summary>
    public enum LogicalOperationType
    {
        /// <summary>
        /// AND
        /// </summary>
        And,

        /// <summary>
        /// OR
        /// </summary>
        Or,

        /// <summary>
        /// NAND
        /// </summary>
        Nand,

        /// <summary>
        /// NOR
        /// </summary>
        Nor,
    }

    /// <summary>
    /// 二値演算種別
    /// </summary>
    public enum BinaryOperationType
    {
        /// <summary>
        /// 加算
        /// </summary>
        Add,
        /// <summary>
        /// 減算
        /// </summary>
        Sub,
        /// <summary>
        /// 乗算
        /// </summary>
        Mul,
        /// <summary>
        /// 除算
        /// </summary>
        Div,
        /// <summary>
        /// 差分
        /// </summary>
        AbsDiff,
        /// <summary>
        /// AND
        /// </summary>
        And,
        /// <summary>
        /// OR
        /// </summary>
        Or,
        /// <summary>
        /// XOR
        /// </summary>
        Xor,
        /// <summary>
        /// 最大値
        /// </summary>
        Max,
        /// <summary>
        /// 最小値
        /// </summary>
        Min,
        /// <summary>
        /// 平均
        /// </summary>
        Avg,
    }

    /// <summary>
    /// テンプレートマッチ結果検出順
    /// </summary>
    public enum TemplateMatchDetectionOrder
    {
        /// <summary>
        /// ライン順
        /// </summary>
        LineOrder,

        /// <summary>
        /// 値順
        /// </summary>
        ValueOrder,
    }

    /// <summary>
    /// エッジ検索種別
    /// </summary>
    public enum EdgeType
    {
        /// <summary>
        /// Sobel
        /// </summary>
        Sobel,
        /// <summary>
        /// SobelX
        /// </summary>
        SobelX,
        /// <summary>
        /// SobelY
        /// </summary>
        SobelY,
        /// <summary>
        /// Laplace
        /// </summary>
        Laplace,
        /// <summary>
        /// Canny
        /// </summary>
        Canny,
    }

    /// <summary>
    /// 結果作成種類
    /// </summary>
    public enum ResultCreateItemType
    {
        /// <summary>
        /// 画像
        /// </summary>
        Image,
        /// <summary>
        /// 整数値
        /// </summary>
        Int,
        /// <summary>
        /// 実数値
        /// </summary>
        Double,
        /// <summary>
        /// 真偽値
        /// </summary>
        Bool,
        /// <summary>
        /// 文字列
        /// </summary>
        String,
        /// <summary>
        /// 色
        /// </summary>
        Color,
        /// <summary>
        /// オブジェクト
        /// </summary>
        Object,
    }

    /// <summary>
    /// 比較モード
    /// </summary>
    public enum IAComparisonMode
    {
        /// <summary>
        /// 等しい
        /// </summary>
        Eqaul,

        /// <summary>
        /// 等しくない
        /// </summary>
        NotEqaul,

        /// <summary>
        /// より大きい
        /// </summary>
        Over,

        /// <summary>
        /// より大きい＆＆等しい
        /// </summary>
        OverEqaul,

        /// <summary>
        /// より小さい
        /// </summary>
        Under,

        /// <summary>
        /// より小さい＆＆等しい
        /// </summary>
        UnderEqaul,
    }

    /// <summary>
    /// Values follow declaration order, 0 to 2, so an unset field reads as Wait. Inserting a member
    /// renumbers every member after it.
    /// </summary>
    internal enum TaskState
    {
        /// <summary>
        /// 待機
        /// </summary>
        Wait,

        /// <summary>
        /// 開始
        /// </summary>
        Doing,

        /// <summary>
        /// 完了
        /// </summary>
        Complete,
    }

    /// <summary>
    /// しきい値種別
    /// </summary>
    [Flags]
    public enum IAThresholdType
    {
        /// <summary>
        /// 2値化
        /// </summary>
        Binary = 0,

        /// <summary>
        /// 2値化(反転)
        /// </summary>
        BinaryInv = 1,

        /// <summary>
        /// 切り取り
        /// </summary>
        Truncate = 2,

        /// <summary>
        /// 0化
        /// </summary>
        ToZero = 3,

        /// <summary>
        /// 0化(反転)
        /// </summary>
        ToZeroInv = 4,

        /// <summary>
        /// マスク
        /// </summary>
        Mask = 7,

        /// <summary>
        /// 大津
        /// </summary>
        Otsu = 8,

        /// <summary>
        /// 範囲内2値化
        /// </summary>
        BinaryRange = 1 << 12, // リリースではため、空いている数字

        /// <summary>
        /// 範囲外2値化
        /// </summary>
        BinaryInvRange = 1 << 13, // リリースではため、空いている数字

        /// <summary>
        /// 中から
        /// </summary>
        Center = 1 << 14, // リリースではため、空いている数字

        /// <summary>
        /// オフセット大津
        /// </summary>
        OffsetOtsu = 1 << 15, // リリースではため、空いている数字

        /// <summary>
        /// 範囲内2値化
        /// </summary>
        BinaryRange2 = 1 << 16, // リリースではため、空いている数字

        /// <summary>
        /// 範囲外2値化
        /// </summary>
        BinaryInvRange2 = 1 << 17, // リリースではため、空いている数字
    }

    /// <summary>
    /// タスク分類
    /// </summary>
    public enum IATaskCategory
    {
        /// <summary>
        /// 名称なし
        /// </summary>
        [KeyValue("Name", "")]
        [KeyValue("Color", "Gray")]
        None,

        /// <summary>
        /// ファイル
        /// </summary>
        [KeyValue("Name", "ファイル")]
        [KeyValue("Color", "#cd0522")]
        File,

        /// <summary>
        /// 画像演算
        /// </summary>
        [KeyValue("Name", "画像演算")]
        [KeyValue("Color", "#0090d2")]
        ImageCalc,

        /// <summary>
        /// 画像加工
        /// </summary>
        [KeyValue("Name", "画像加工")]
        [KeyValue("Color", "#44c20f")]
        ImageProcess,

        /// <summary>
        /// 画像作成
        /// </summary>
        [KeyValue("Name", "画像作成")]
        [KeyValue("Color", "#880cc3")]
        ImageCreate,

        /// <summary>
        /// 画像描画
        /// </summary>
        [KeyValue("Name", "画像描画")]
        [KeyValue("Color", "#eaa713")]
        ImageDraw,

        /// <summary>
        /// 結果・シーケンス
        /// </summary>
        [KeyValue("Name", "結果・シーケンス")]
        [KeyValue("Color", "#2250c8")]
        Result,

        /// <summary>
        /// 値演算・論理演算
        /// </summary>
        [KeyValue("Name", "値演算・論理演算")]
        [KeyValue("Color", "#c4ea13")]
        ValueCalc,
    }
}
