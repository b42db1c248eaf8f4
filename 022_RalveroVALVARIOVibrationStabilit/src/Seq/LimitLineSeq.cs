using Ralvero.VALVARIO.KMLib.ToolRelated;
using Ralvero.VALVARIO.VibrationStabilityLimitLine.Forms;

namespace Ralvero.VALVARIO.VibrationStabilityLimitLine.Seq
{
    /// <summary>
    /// 安定限界線シーケンス: what the limit-line dialogs share, the tool the line is drawn for and the
    /// cut-end-angle calculation the dialog fills in.
    /// </summary>
    internal class LimitLineSeq
    {
        /// <summary>対象工具</summary>
        public ToolBase TargetTool { get; set; } = new ToolBase();

        /// <summary>切削終了角度自動計算情報</summary>
        public CutEndAngleAutoCalcInfo CutEndAngleAutoCalcInfo { get; } = new CutEndAngleAutoCalcInfo();
    }
}
