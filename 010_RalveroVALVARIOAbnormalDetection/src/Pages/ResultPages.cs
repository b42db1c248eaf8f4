/*
 * Pages of the result window, each drawn from the ResultSeq handed to OnNavigating: its Result and
 * that result's Config. FailedPage shows the server's error, and RunningPage refreshes the
 * sequence while the server is busy and shows the time elapsed. DetailResultPage plots one item's
 * values against the abnormal threshold.
 */
using System;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using GalleVio.Ai;
using Ralvero.Common.Data;
using Ralvero.Common.UI;
using Ralvero.VALVARIO.KMLib.Controls;
using Steema.TeeChart.Styles;
using Steema.TeeChart.Tools;

namespace Ralvero.VALVARIO.AbnormalDetectionAiPlugin.Pages
{
    /// <summary>A page of the result window: it shows the result of the sequence it is handed.</summary>
    class ResultPageBase : PageBase
    {
        /// <summary>The result window's sequence.</summary>
        protected ResultSeq Seq { get; private set; } = new ResultSeq();

        /// <summary>
        /// Result and Config are read through Seq on each use, so they follow whichever sequence
        /// was handed in last.
        /// </summary>
        protected LearningResult Result => Seq.Result;

        protected LearningConfig Config => Result.Config;

        /// <summary>Takes the window's sequence before the page is shown.</summary>
        public void OnNavigating(ResultSeq seq)
        {
            // A null sequence is replaced by an empty one, so the pages never read through null;
            // OnNavigatingInner then runs with the new sequence.
            Seq = seq ?? new ResultSeq();
            OnNavigatingInner();
        }

        protected virtual void OnNavigatingInner()
        {
        }

        /// <summary>The result pages are step 4 (after the two setting steps and the learning).</summary>
        public override int StepNo => 4;

        public override bool CanUseSubStep => false;
    }

    /// <summary>The learning failed: the server's reason.</summary>
    class FailedPage : ResultPageBase
    {
        private readonly Label lblMsg = new Label { Dock = DockStyle.Fill, TextAlign = ContentAlignment.MiddleCenter, ForeColor = Color.Red };

        public FailedPage()
        {
            pnlMain.Controls.Add(lblMsg);
            Gui.Init(this);
        }

        /// <summary>
        /// The failed and running pages report step 3, one step before the finished results.
        /// </summary>
        public override int StepNo => 3;

        protected override void DrawInner()
        {
            // A missing Info or message leaves only the fixed text.
            lblMsg.Text = ResStr(1) + "\n\n" + (Result.Info?.ErrorMessage ?? "");
        }

        static string ResStr(int no) => ViewerPlugin.ResStr.Get(nameof(FailedPage), no);
    }

    /// <summary>The server is learning: it is asked again on each redraw until it is done.</summary>
    class RunningPage : ResultPageBase
    {
        private readonly Label lblMsg = new Label { Dock = DockStyle.Fill, TextAlign = ContentAlignment.MiddleCenter };

        public RunningPage()
        {
            pnlMain.Controls.Add(lblMsg);
            Gui.Init(this);
        }

        public override int StepNo => 3;

        protected override void DrawInner()
        {
            // Errors from the refresh are ignored, so the page still redraws with the data it has.
            Skin.ExceptionIgnore(Seq.RefreshIfBusy);
            // Without a creation date the start is now, so the elapsed time shows as zero. A
            // result created 90 s ago shows 1 min 30 s.
            var start = Result.Info?.CreateDate ?? DateTime.Now;
            lblMsg.Text = ResStr(1).FormatStr((DateTime.Now - start).ToHHMMSS());
        }

        static string ResStr(int no) => ViewerPlugin.ResStr.Get(nameof(RunningPage), no);
    }

    /// <summary>One item of a result: its abnormality over time against the threshold.</summary>
    class DetailResultPage : ResultPageBase
    {
        private readonly LearningItem item;
        private readonly Label lblName = new Label { Dock = DockStyle.Top, Height = 32, TextAlign = ContentAlignment.MiddleLeft };
        private readonly TChartEx graph = new TChartEx { Dock = DockStyle.Fill };
        private readonly ColorLine thresholdLine;

        public DetailResultPage(LearningItem item)
        {
            // A null item is replaced by an empty one, so drawing reads no null.
            this.item = item ?? new LearningItem();
            pnlMain.Controls.Add(graph);
            pnlMain.Controls.Add(lblName);
            // The threshold line is tied to the left value axis and can't be dragged.
            thresholdLine = new ColorLine(graph.Chart) { Axis = graph.Axes.Left, AllowDrag = false };
            thresholdLine.Pen.Color = Color.OrangeRed;
            Gui.Init(this);
        }

        public override bool CanUsePrevButton => true;

        public override bool IsLargeArea => true;

        protected override void DrawInner()
        {
            var judge = Result.IsAbnormal(item) ? "NG" : "OK";
            // MaxY is shown with six significant digits, e.g. 0.123456789 becomes "0.123457".
            lblName.Text = ResStr(1).FormatStr(item.Name, item.MaxY.ToString("G6"), judge);
            graph.Series.Clear();
            var line = new FastLine(graph.Chart) { Title = item.Name, Color = Gui.GetGraphColor(0) };
            // When Xs is shorter than Ys, the point index is used as x for the missing values.
            for (var i = 0; i < item.Ys.Count; i++) line.Add(item.Xs.ValueOrDefault(i, i), item.Ys[i]);
            thresholdLine.Value = Result.AbnormalThreshold;
            graph.Invalidate();
        }

        static string ResStr(int no) => ViewerPlugin.ResStr.Get(nameof(DetailResultPage), no);
    }
}
