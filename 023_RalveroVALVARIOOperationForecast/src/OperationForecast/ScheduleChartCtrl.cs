/*
 * Paints one machine's forecast schedule as bars on a time axis that runs from the seq's
 * CalcDateMin at the left edge to its CalcDateMax at the right edge, scaled to the control's
 * width. Draw only stores the seq and the machine key and invalidates. OnPaint reads the seq's
 * current Schedules on every repaint, so the chart follows each Refresh without being told again.
 */
using System;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using Ralvero.Common.Data;
using Ralvero.VALVARIO.KMLib;
using Ralvero.VALVARIO.KMLib.Controls;
using Ralvero.VALVARIO.KMVL.CalcSchedules;
using Ralvero.VALVARIO.OperationForecastPlugin.Schedules;

namespace Ralvero.VALVARIO.OperationForecastPlugin.OperationForecast
{
    /// <summary>
    /// スケジュールチャート: one machine's forecast schedule between the seq's ends — processing, stops for an
    /// operator (with their work) and process ends — and a line at now.
    /// </summary>
    public class ScheduleChartCtrl : UserControl
    {
        private OperationForecastSeq _seq;
        private McIdInfo _mcId;

        public ScheduleChartCtrl()
        {
            // ResizeRedraw repaints the whole control on every resize, because every x position is
            // scaled by Width.
            DoubleBuffered = true;
            ResizeRedraw = true;
        }

        /// <summary>The left end when no seq is drawn (the designer's placeholder).</summary>
        public DateTime ChartMinDate { get; set; }

        public void Init()
        {
            BackColor = Gui.BackColor;
        }

        internal void Draw(OperationForecastSeq seq, McIdInfo mcId)
        {
            _seq = seq;
            _mcId = mcId;
            Invalidate();
        }

        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            var from = _seq?.CalcDateMin ?? ChartMinDate;
            var to = _seq?.CalcDateMax ?? ChartMinDate;
            // Without a seq both ends equal ChartMinDate, so only the background is painted. The
            // check also keeps X from dividing by a zero span.
            if (to <= from || Width <= 0) return;
            var g = e.Graphics;
            // Minutes map linearly to pixels: with ends 10:00 and 14:00 (240 min) and Width 480,
            // 11:30 gives 90 / 240 * 480 = 180.
            float X(DateTime d) => (float)((d - from).TotalMinutes / (to - from).TotalMinutes * Width);
            // A missing seq or machine entry falls back to an empty list, so only the now line is
            // drawn.
            var parts = _seq?.Schedules.ValueOrDefault(_mcId) ?? new System.Collections.Generic.List<ScheduleInfo>();
            using (var cut = new SolidBrush(OperationType.Cut.GraphColor()))
            using (var hold = new SolidBrush(Color.Orange))
            using (var text = new SolidBrush(Gui.TextColor))
            {
                foreach (var part in parts)
                {
                    var x1 = Math.Max(X(part.ProcessStart), 0);
                    var x2 = Math.Min(X(part.ProcessEnd), Width);
                    // Parts are clipped to the visible width and kept at least 1 px wide, so a
                    // very short stop still shows. A 4 px margin is left above and below.
                    var rect = new RectangleF(x1, 4, Math.Max(x2 - x1, 1), Height - 8);
                    g.FillRectangle(part.ScheduleOperation == OperationType.Cut ? cut : hold, rect);
                    // Stop comments are written only into bars wider than 20 px.
                    if (part.ScheduleOperation != OperationType.Cut && rect.Width > 20)
                    {
                        g.DrawString(part.PauseComment, Font, text, rect);
                    }
                    if (part.IsProcessEnd)
                    {
                        // The process-end line sits at the clipped right edge, so an end past the
                        // chart's right edge is drawn at that edge.
                        g.DrawLine(Pens.Black, x2, 0, x2, Height);
                    }
                }
            }
            // The now line uses the time of painting, so it drifts right of the now used by the
            // last Refresh.
            var now = X(DateTime.Now);
            g.DrawLine(Pens.Red, now, 0, now, Height);
        }
    }
}
