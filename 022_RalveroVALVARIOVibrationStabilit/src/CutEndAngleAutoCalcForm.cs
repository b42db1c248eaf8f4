/*
 * A modal dialog that edits the radial cut depth and tool diameter stored in the sequence's
 * CutEndAngleAutoCalcInfo and shows the resulting cut end angle. The editor component's two
 * handlers move data: CtlToConfig parses the box text into the info, and ConfigToCtl writes the
 * info back to the boxes and redraws. Every value or text change calls editor.Update. Seq must be
 * assigned before the form loads.
 */
using Ralvero.Common.Data;
using Ralvero.Common.UI;
using Ralvero.VALVARIO.KMLib.Controls;
using Ralvero.VALVARIO.KMLib.Forms;
using Ralvero.VALVARIO.ViewerPluginBase;
using Ralvero.VALVARIO.VibrationStabilityLimitLine.Seq;
using System;
using System.Windows.Forms;

namespace Ralvero.VALVARIO.VibrationStabilityLimitLine.Forms
{
    /// <summary>
    /// 切削終了角度自動計算設定画面
    /// </summary>
    public partial class CutEndAngleAutoCalcForm : KmDialogBase
    {
        /// <summary>
        /// シーケンス情報
        /// </summary>
        internal LimitLineSeq Seq { get; set; }
        /// <summary>
        /// This is null while Seq is unset, and every handler dereferences it without a check.
        /// </summary>
        private CutEndAngleAutoCalcInfo AutoCalcInfo => Seq?.CutEndAngleAutoCalcInfo;

        /// <summary>
        /// 切削終了角度自動計算設定画面
        /// </summary>
        public CutEndAngleAutoCalcForm()
        {
            InitializeComponent();
            if (Program.IsDesignMode)
                return;
            Gui.Init(this);
            ControlMixIn.ChangeFont(this);
            ControlMixIn.RefreshTabIndex(this);
        }

        private void btnConfirm_Click(object sender, EventArgs e)
        {
            // Pushes the latest box contents through the editor so the check below sees current
            // input.
            this.editor.Update();
            // 計算できる状態かチェック
            if (AutoCalcInfo.CalcCutEndAngle().IsValue().Not())
            {
                // Shown when the angle is NaN, for example for an empty box or a diameter of 0.
                // The dialog then stays open.
                MsgBox.Show("切削終了角度が計算できていません" + "\r\n" + "設定値の確認を行ってください。");
                return;
            }
            this.DialogResult = DialogResult.OK;
        }

        /// <summary>
        /// Copies the target tool's diameter into the info before the first update, replacing any
        /// earlier value.
        /// </summary>
        private void CutEndAngleAutoCalcForm_Load(object sender, EventArgs e)
        {
            //表示用工具径更新
            AutoCalcInfo.ToolDiameter = Seq.TargetTool.Dia;

            // 更新させる (初期値数値のみ更新)
            this.editor.Update(false);
        }

        private void editor_ConfigToCtl(object sender, EventArgs e)
        {
            // 値を変更
            this.numRadialCut.SetRange(AutoCalcInfo.InputRange);
            this.numToolDia.SetRange(AutoCalcInfo.InputRange);
            // NaN is shown as an empty box rather than as "NaN".
            this.numRadialCut.Text = AutoCalcInfo.RadialCut.IsValue() ? AutoCalcInfo.RadialCut.ToString() : "";
            this.numToolDia.Text = AutoCalcInfo.ToolDiameter.IsValue() ? AutoCalcInfo.ToolDiameter.ToString() : "";

            // 描画
            this.Draw();
        }

        private void editor_CtlToConfig(object sender, EventArgs e)
        {
            // Empty or unparsable text becomes NaN, which CalcCutEndAngle reports as not
            // computable.
            AutoCalcInfo.RadialCut = this.numRadialCut.Text.ToDbl(double.NaN);
            AutoCalcInfo.ToolDiameter = this.numToolDia.Text.ToDbl(double.NaN);
        }

        private void Draw()
        {
            //工具径がデフォルト値か
            double dia = this.Seq.TargetTool.Dia;
            // The warning depends only on the tool's own diameter, not on the value typed in the
            // box.
            this.lblToolWarning.Visible = dia.NearlyEquals(KMLib.ToolRelated.ToolBase.DiaDefault) || dia.Nearly0();
            //切削終了角度
            double val = AutoCalcInfo.CalcCutEndAngle();
            // For ae=5 and dc=10 the angle is acos(0)≈1.5708. For ae=12 and dc=10, acos(-1.4)
            // gives NaN, so "計算不可" is shown.
            this.lblCutEndAngle.Text = val.IsValue() ? val.ToString() : "計算不可";
        }

        private void ctrl_change(object sender, EventArgs e)
        {
            this.editor.Update();
        }

        private void btnCancel_Click(object sender, EventArgs e)
        {
            this.DialogResult = DialogResult.Cancel;
        }

    }
}
