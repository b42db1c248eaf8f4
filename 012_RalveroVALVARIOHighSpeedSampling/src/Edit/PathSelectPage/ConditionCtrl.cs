using System;
using System.Collections.Generic;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using GalleVio.SqlServerModel;
using Ralvero.Common.Data;
using Ralvero.VALVARIO.KMLib.Controls;
using Ralvero.VALVARIO.KMLib.CutResults;
using Ralvero.VALVARIO.KMLib.Mc;

namespace Ralvero.VALVARIO.HighSpeedSamplingPlugin.Edit.PathSelectPage
{
    /// <summary>
    /// One group of program spans to measure (a tab of the path page): the run's programs, whose
    /// selected lines give the spans in which those blocks ran.
    /// </summary>
    internal class ConditionCtrl : UserControl
    {
        private readonly PrgCodeViewCtrl prgView = new PrgCodeViewCtrl { Dock = DockStyle.Fill };
        private readonly Label lblInfo = new Label { Dock = DockStyle.Bottom, Height = 48, TextAlign = ContentAlignment.MiddleLeft };
        private EditSeq _editSeq;

        public ConditionCtrl()
        {
            Controls.Add(prgView);
            Controls.Add(lblInfo);
            prgView.SelectionChange += (_, _) => Draw();
        }

        /// <summary>The spans of the selected blocks, in time order.</summary>
        public IEnumerable<PrgSpan> TargetSpans => prgView.SelectedAllSpans;

        /// <summary>Shows the programs of the run being edited.</summary>
        public void Init(EditSeq editSeq)
        {
            _editSeq = editSeq;
            var result = editSeq.CurrentCutResult;
            if (result == null)
                return;
            prgView.Init(new CutResultSeq(result, result.TargetPathNo, -1));
        }

        /// <summary>Selects the blocks of a stored group.</summary>
        public void UpdateFromEditItem(ProgramDetail detail)
        {
            var first = detail.SelectedSpans.OrderBy(x => x.BeginDate).FirstOrDefault();
            if (first == null)
                return;
            prgView.SelectBlocks(first.PrgName, detail.SelectedSpans.Where(x => x.PrgName == first.PrgName).Select(x => x.BlockNo));
            Draw();
        }

        /// <summary>Shows how many spans are selected and the time they take.</summary>
        public void Draw()
        {
            var spans = TargetSpans.ToList();
            lblInfo.Text = spans.Any()
                ? ResStr(1).FormatStr(spans.Count, spans.Min(x => x.BeginDate).ToString("HH:mm:ss"), spans.Max(x => x.EndDate).ToString("HH:mm:ss"),
                    spans.Sum(x => x.Span().TotalSeconds).ToString("0.0"))
                : ResStr(2);
            prgView.Draw();
        }

        static string ResStr(int no) => ViewerPlugin.ResStr.Get(nameof(ConditionCtrl), no);
    }
}
