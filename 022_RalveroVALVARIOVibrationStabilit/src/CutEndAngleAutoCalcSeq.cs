/*
 * Shows the cut-end-angle dialog modally over a caller window, passing in this sequence.
 */
using Ralvero.Common.UI;
using Ralvero.VALVARIO.VibrationStabilityLimitLine.Seq;
using System.Windows.Forms;

namespace Ralvero.VALVARIO.VibrationStabilityLimitLine.Forms
{
    internal class CutEndAngleAutoCalcSeq
    {
        private LimitLineSeq Seq { get; set; }

        public CutEndAngleAutoCalcSeq(LimitLineSeq seq)
        {
            Seq = seq;
        }

        public DialogResult ShowFrom(IWin32Window frm)
        {
            // A window that is not a Form throws InvalidCastException here.
            return new CutEndAngleAutoCalcForm() { Seq = this.Seq, Owner = (Form)frm }.ShowDialogAndDispose(frm);
        }
    }
}
