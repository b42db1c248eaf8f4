using Ralvero.Common.Data;
using System;

namespace Ralvero.VALVARIO.VibrationStabilityLimitLine.Forms
{
    /// <summary>
    /// 切削終了角度自動計算情報
    /// </summary>
    internal class CutEndAngleAutoCalcInfo
    {
        /// <summary>
        /// 入力可能範囲
        /// </summary>
        public Range<double> InputRange => new Range<double>(0, 9999999.999, 0.0001);

        /// <summary>
        /// 切削終了角度計算
        /// </summary>
        public double CalcCutEndAngle()
        {
            //切込・工具径エラーチェック
            if (!RadialCut.IsValue() || !ToolDiameter.IsValue()) return double.NaN;
            // A zero or negative diameter would divide by zero or flip the sign. Example: ae=5,
            // dc=10 gives acos(0)=π/2.
            if (RadialCut < 0 || ToolDiameter <= 0) return double.NaN;
            //θ e = cos^-1(1-2*ae/dc)
            return Math.Acos(1 - 2 * RadialCut / ToolDiameter);
        }

        /// <summary>
        /// 半径方向切込
        /// </summary>
        public double RadialCut { get; set; } = double.NaN;

        /// <summary>
        /// 工具径
        /// </summary>
        public double ToolDiameter { get; set; } = double.NaN;

    }
}
