/*
 * WinForms controls that show a learning result. ConfusionMatrixView and ConfusionHistogram fetch
 * their data on each Draw through a GetResult delegate. A click on the histogram writes a new
 * Threshold back into that result and does not redraw. LearningResultItemGrid gets a result and
 * items through Init and fills one read-only row per item on Draw, judging each item with the
 * result.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using GalleVio.Ai;
using Ralvero.Common.Data;
using Ralvero.Common.UI;
using Ralvero.VALVARIO.AbnormalDetectionAiPlugin.Pages;
using Ralvero.VALVARIO.KMLib.Controls;
using Steema.TeeChart.Styles;
using Steema.TeeChart.Tools;

namespace Ralvero.VALVARIO.AbnormalDetectionAiPlugin
{
    /// <summary>The counts of a confusion matrix: items by their answer (OK/NG) and their judgement.</summary>
    interface IConfusionMatrixResult
    {
        /// <summary>
        /// Counts the items that have this answer and this judgement. GetItemPer gives the same
        /// cell as a share of that answer's items, so the two cells of one answer add up to 100;
        /// e.g. 8 OK answers judged 6 OK and 2 NG read 75.0 and 25.0.
        /// </summary>
        int GetItemCount(bool answerOk, bool resultOk);

        /// <summary>The share (%) of the answer's items.</summary>
        double GetItemPer(bool answerOk, bool resultOk);
    }

    /// <summary>What a histogram of the items' abnormality shows: normal and abnormal values and the threshold.</summary>
    interface IConfusionHistogramResult
    {
        /// <summary>
        /// Settable, because ConfusionHistogram writes the clicked X value here.
        /// </summary>
        double Threshold { get; set; }
        int Count { get; }
        List<double> OkValues { get; }
        List<double> NgValues { get; }
    }

    /// <summary>The confusion matrix: answers (rows) against judgements (columns), count and share.</summary>
    class ConfusionMatrixView : UserControl
    {
        /// <summary>
        /// A 3×3 grid: row 0 and column 0 hold the captions, and the four cells at rows and columns
        /// 1–2 hold the numbers.
        /// </summary>
        private readonly TableLayoutPanel table = new TableLayoutPanel { Dock = DockStyle.Fill, ColumnCount = 3, RowCount = 3, CellBorderStyle = TableLayoutPanelCellBorderStyle.Single };
        /// <summary>
        /// Indexed [answer, judgement], where 0 means OK and 1 means NG; cell [a, r] sits in table
        /// column r + 1, row a + 1.
        /// </summary>
        private readonly Label[,] cells = new Label[2, 2];

        public ConfusionMatrixView()
        {
            // Three equal columns and three equal rows, each a third of the control.
            for (var i = 0; i < 3; i++)
            {
                table.ColumnStyles.Add(new ColumnStyle(SizeType.Percent, 33.3f));
                table.RowStyles.Add(new RowStyle(SizeType.Percent, 33.3f));
            }
            // The corner stays empty; the judgement captions run along the top and the answer
            // captions down the left side.
            table.Controls.Add(Cell(""), 0, 0);
            table.Controls.Add(Cell(ResStr(1)), 1, 0);
            table.Controls.Add(Cell(ResStr(2)), 2, 0);
            table.Controls.Add(Cell(ResStr(3)), 0, 1);
            table.Controls.Add(Cell(ResStr(4)), 0, 2);
            for (var a = 0; a < 2; a++)
            {
                for (var r = 0; r < 2; r++)
                {
                    cells[a, r] = Cell("");
                    table.Controls.Add(cells[a, r], r + 1, a + 1);
                }
            }
            Controls.Add(table);
        }

        /// <summary>Where the counts come from.</summary>
        public Func<IConfusionMatrixResult> GetResult { get; set; }

        public void Draw()
        {
            // Without a source the method returns at once and the previous numbers stay on screen.
            var result = GetResult?.Invoke();
            if (result == null) return;
            for (var a = 0; a < 2; a++)
            {
                for (var r = 0; r < 2; r++)
                {
                    // Index 0 is OK on both axes, so the diagonal a == r holds the cells where
                    // judgement and answer agree.
                    bool answerOk = a == 0, resultOk = r == 0;
                    // Count above its share with one decimal, e.g. "6" then "(75.0%)" on the next
                    // line.
                    cells[a, r].Text = $"{result.GetItemCount(answerOk, resultOk)}\n({result.GetItemPer(answerOk, resultOk):0.0}%)";
                    // Agreeing cells take the OK judge colour and the others the NG colour, each
                    // blended with white at 0.7.
                    cells[a, r].BackColor = answerOk == resultOk ? Gui.GetJudgeColor(true).Blend(Color.White, 0.7) : Gui.GetJudgeColor(false).Blend(Color.White, 0.7);
                }
            }
        }

        private static Label Cell(string text) => new Label { Text = text, Dock = DockStyle.Fill, TextAlign = ContentAlignment.MiddleCenter, Margin = new Padding(0) };

        static string ResStr(int no) => ViewerPlugin.ResStr.Get(nameof(ConfusionMatrixView), no);
    }

    /// <summary>
    /// A histogram of the items' abnormality (normal in blue, abnormal in red) with the threshold; a
    /// click on the graph moves the threshold there.
    /// </summary>
    class ConfusionHistogram : UserControl
    {
        /// <summary>
        /// Each series is split into this many equal-width bins between min and max.
        /// </summary>
        private const int BinCount = 30;
        private readonly TChartEx graph = new TChartEx { Dock = DockStyle.Fill };
        private readonly ColorLine thresholdLine;

        public ConfusionHistogram()
        {
            Controls.Add(graph);
            graph.Legend.Visible = true;
            // Dragging is off, so the line moves only when a click sets the threshold and Draw
            // runs again.
            thresholdLine = new ColorLine(graph.Chart) { Axis = graph.Axes.Bottom, AllowDrag = false };
            thresholdLine.Pen.Color = Color.OrangeRed;
            thresholdLine.Pen.Width = 2;
            graph.MouseClick += (_, e) =>
            {
                var result = GetResult?.Invoke();
                if (result == null || e.Button != MouseButtons.Left) return;
                // Turns the click's pixel X into a value on the bottom axis. Nothing is redrawn
                // here, so the line and the bars stay until Draw runs again.
                result.Threshold = graph.Axes.Bottom.CalcPosPoint(e.X);
            };
        }

        public Func<IConfusionHistogramResult> GetResult { get; set; }

        public string XTitle
        {
            get => graph.Axes.Bottom.Title.Text;
            set => graph.Axes.Bottom.Title.Text = value ?? "";
        }

        public void Draw()
        {
            var result = GetResult?.Invoke();
            // Series are cleared before the null check, so a missing source leaves an empty graph
            // (the matrix keeps its old numbers instead).
            graph.Series.Clear();
            if (result == null) return;
            // The threshold is put in with the values, so the range always covers the line and the
            // list is never empty for Min and Max.
            var all = result.OkValues.Concat(result.NgValues).Concat(new[] { result.Threshold }).ToList();
            // The axis starts at 0 unless some value is below it.
            var min = Math.Min(0, all.Min());
            // Keeps the width above zero when all values are equal; e.g. values {0, 0} with
            // threshold 0 give min 0 and max 1e-9.
            var max = Math.Max(all.Max(), min + 1e-9);
            var width = (max - min) / BinCount;
            foreach (var (values, color, name) in new[] { (result.OkValues, Color.RoyalBlue, "OK"), (result.NgValues, Color.Red, "NG") })
            {
                var bar = new Bar(graph.Chart) { Title = name, Color = color };
                var counts = new int[BinCount];
                // Bin = (int)((v - min) / width), clamped to 0..29, so a value equal to max lands
                // in the last bin. E.g. min 0 and max 3 give width 0.1, so v 0.25 goes to bin 2
                // and v 3 goes to bin 29.
                foreach (var v in values) counts[Math.Min(BinCount - 1, Math.Max(0, (int)((v - min) / width)))]++;
                // Each bar stands at its bin's centre, e.g. bin 2 at 0 + 2.5 × 0.1 = 0.25.
                for (var i = 0; i < BinCount; i++) bar.Add(min + (i + 0.5) * width, counts[i]);
            }
            thresholdLine.Value = result.Threshold;
            // The axis is pinned to min..max, so the bars and the threshold line fill the width.
            graph.Axes.Bottom.Minimum = min;
            graph.Axes.Bottom.Maximum = max;
            graph.Invalidate();
        }
    }

    /// <summary>The result's items: name, answer, abnormality and judgement; a double click tells ItemDoubleClicked.</summary>
    class LearningResultItemGrid : UserControl
    {
        /// <summary>
        /// Read-only with single selection, so SelectedItem returns at most one row's item.
        /// </summary>
        private readonly KmDataGridView dgv = new KmDataGridView { Dock = DockStyle.Fill, ReadOnly = true, MultiSelect = false };
        private LearningResult result = new LearningResult();
        private List<LearningItem> items = new List<LearningItem>();

        public LearningResultItemGrid()
        {
            dgv.Init();
            dgv.Columns.Add("clmName", ResStr(1));
            dgv.Columns.Add("clmAnswer", ResStr(2));
            dgv.Columns.Add("clmValue", ResStr(3));
            dgv.Columns.Add("clmJudge", ResStr(4));
            dgv.Columns.Add("clmUse", ResStr(5));
            dgv.Columns[0].AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill;
            dgv.CellDoubleClick += (_, e) =>
            {
                // Header double clicks come with row index -1 and are ignored; the event carries
                // no item, so handlers read SelectedItem.
                if (e.RowIndex >= 0) ItemDoubleClicked(this, EventArgs.Empty);
            };
            Controls.Add(dgv);
        }

        /// <summary>The page the grid is on.</summary>
        public ResultPage ResultPage { get; set; }

        public event EventHandler ItemDoubleClicked = delegate { };

        /// <summary>The item of the selected row (null: none).</summary>
        public LearningItem SelectedItem => dgv.SelectedRows.Count > 0 ? dgv.SelectedRows[0].Tag as LearningItem : null;

        public void Init(LearningResult learningResult, List<LearningItem> learningItems)
        {
            // Null arguments are replaced by new empty objects.
            result = learningResult ?? new LearningResult();
            items = learningItems ?? new List<LearningItem>();
        }

        /// <summary>Shows the items; the judgement follows the result's threshold.</summary>
        public void Draw()
        {
            // Setting RowCount adds or trims rows to one per item, and the loop below then fills
            // them by index.
            dgv.RowCount = items.Count;
            for (var i = 0; i < items.Count; i++)
            {
                var item = items[i];
                var row = dgv.Rows[i];
                // The answer comes from the item's key: OK key, NG key, or blank when the config
                // lists it as neither.
                var answer = result.Config.IsOkKey(item.Key) ? "OK" : result.Config.IsNgKey(item.Key) ? "NG" : "";
                // Every item gets a judgement, including items that have no answer.
                var judge = result.IsAbnormal(item) ? "NG" : "OK";
                row.Cells[0].Value = item.Name;
                row.Cells[1].Value = answer;
                // Shown with up to six significant digits.
                row.Cells[2].Value = item.MaxY.ToString("G6");
                row.Cells[3].Value = judge;
                row.Cells[4].Value = item.IsLearning ? ResStr(6) : ResStr(7);
                // Red only when an answer exists and differs from the judgement; rows with no
                // answer keep the normal text colour.
                row.Cells[3].Style.ForeColor = answer.Length > 0 && answer != judge ? Color.Red : Gui.TextColor;
                // The row's Tag carries the item that SelectedItem hands back.
                row.Tag = item;
            }
        }

        static string ResStr(int no) => ViewerPlugin.ResStr.Get(nameof(LearningResultItemGrid), no);
    }
}
