/*
 * Draws a top-down view of a large machine table on a TeeChart chart, measured in millimetres,
 * with one dashed vertical line for each mounting groove. Draw sets up the axes, calls AdjustSize
 * so the plot area keeps the table's aspect ratio, and rebuilds the groove series through
 * DrawGrooves. It then hooks OnChartAfterDraw, which paints axis arrows, a double arrow across one
 * groove pitch and its label on every redraw. Groove positions come from TableSizeX and GrooveNum,
 * and the grooveShapes list is the only state kept between calls. Set the size and groove
 * properties before calling Draw.
 */
using Ralvero.Common.Data;
using Ralvero.Common.UI;
using System.Collections.Generic;
using System.Drawing;
using System.Linq;

using Steema.TeeChart;
using Steema.TeeChart.Styles;
using Steema.TeeChart.Drawing;

namespace Ralvero.VALVARIO.KMLL.Controls
{
    /// <summary>
    /// Wraps a chart that it does not create. It only adds and removes its own groove series and
    /// its AfterDraw handler.
    /// </summary>
    public class SupportMultiWorkLargeTableGraph
    {
        /// <summary>
        /// 溝矢印テキスト
        /// </summary>
        string GrooveArrowText
        {
            get
            {
                // Shows the configured GroovePitch, not the drawn spacing GrvPitch, so the label
                // and the arrow length can differ.
                return string.Format("取付け溝ピッチ：{0}mm", GroovePitch);
            }
        }

        // 溝パラメータ
        // ========================================================================

        /// <summary>
        /// 溝開始位置（テーブル幅に対する比率）
        /// </summary>
        double GrvStartPer
        {
            get
            {
                // Each end of the table is inset by 2% of TableSizeX; with the default 5000 mm
                // width, that is 100 mm.
                return 0.02;
            }
        }

        /// <summary>
        /// 溝終了位置（テーブル幅に対する比率）
        /// </summary>
        double GrvEndPer
        {
            get
            {
                return 0.02;
            }
        }

        double GrvStartPos { get => TableSizeX * GrvStartPer; }

        /// <summary>
        /// With the defaults, this gives 5000 - 100 = 4900 mm, where the last groove sits.
        /// </summary>
        double GrvEndPos { get => TableSizeX - TableSizeX * GrvEndPer; }

        double GrvPitch
        {
            get
            {
                // Spacing between the first and last groove so that GrooveNum lines span start to
                // end exactly. Defaults: (4900 - 100) / 19 ≈ 252.6 mm. With a single groove the
                // pitch is zero so that groove sits at the start position.
                return GrooveNum > 1 ? (GrvEndPos - GrvStartPos) / (GrooveNum - 1) : 0d;
            }
        }

        int GrvArrowIndex
        {
            get
            {
                // Integer division. With 20 grooves the index is 6, so the pitch arrow spans the
                // grooves labelled 7 and 8.
                return GrooveNum / 3;
            }
        }

        /// <summary>
        /// 矢印Ｙ
        /// </summary>
        double GrvArrowYPos
        {
            get
            {
                // The pitch arrow sits at 30% of the table depth, which is 600 mm with the default
                // 2000 mm.
                return TableSizeY * 0.3;
            }
        }

        /// <summary>
        /// 溝Ｘ座標取得
        /// </summary>
        /// <param name="grooveIndex"></param>
        /// <returns></returns>
        double GrvXPos(int grooveIndex)
        {
            // Index 0 sits at GrvStartPos, and with the defaults index 19 lands at 100 + 19 ×
            // 252.6 ≈ 4900 mm.
            return GrvStartPos + GrvPitch * grooveIndex;
        }

        TChartEx Chart { get; }

        /// <summary>
        /// Keeps the groove series this class added, so the next DrawGrooves can remove exactly
        /// those and leave other series alone.
        /// </summary>
        readonly List<Steema.TeeChart.Styles.Shape> grooveShapes = new List<Steema.TeeChart.Styles.Shape>();

        /// <summary>
        /// テーブル幅（X mm）
        /// </summary>
        public int TableSizeX { get; set; } = 5000;

        /// <summary>
        /// テーブル奥行き（Y mm）
        /// </summary>
        public int TableSizeY { get; set; } = 2000;

        /// <summary>
        /// 取付け溝数
        /// </summary>
        public int GrooveNum { get; set; } = 20;

        /// <summary>
        /// 取付け溝ピッチ（mm）
        /// </summary>
        public int GroovePitch { get; set; } = 250;

        /// <summary>
        /// テーブルを左側前端に合わせる
        /// </summary>
        public bool AlignHoriznLeft { get; set; } = true;

        public SupportMultiWorkLargeTableGraph(TChartEx chart)
        {
            Chart = chart;
        }

        /// <summary>
        /// Sets up axes and margins, adds one shape series per groove and hooks the overlay
        /// painting. Each call replaces the groove shapes and the AfterDraw handler added by an
        /// earlier call.
        /// </summary>
        public void Draw()
        {
            // データが登録されていなければ、何もでない。
            if (Chart.Series.Count == 0)
            {
                // Guarantees that Series[0] exists for the axis assignment below.
                Chart.AddDummySeries();
            }

            // ZoomXによって、修正されている場合があるので
            Chart.Series[0].HorizAxis = HorizontalAxis.Both;
            AdjustSize();
            // X and X2 get the same 0 to TableSizeX range, so both axes map millimetres to the
            // same pixels. X shows groove numbers, and X2 shows the "X" title.
            Chart.XAxis.SetMinMax(0, TableSizeX);
            Chart.YAxis.SetMinMax(0, TableSizeY);
            Chart.X2Axis.SetMinMax(0, TableSizeX);
            // Ｘを消す
            Chart.XAxis.Grid.Visible = false;
            // Ｘ２を表示
            Chart.X2Axis.Visible = true;
            Chart.X2Axis.Grid.Visible = false;
            Chart.X2Axis.Title.Text = "X";
            Chart.X2Axis.Labels.Style = AxisLabelStyle.None;

            Chart.X2Axis.Labels.CustomSize = 6;    // 文字サイズ、掃引軸専用

            Chart.YAxis.Grid.Visible = true;
            Chart.YAxis.Grid.Style = System.Drawing.Drawing2D.DashStyle.Solid;
            // An increment of 0 hands grid spacing back to the chart.
            Chart.YAxis.Increment = 0d;
            Chart.YAxis.Title.Text = " Y";  // スペースは表示位置の調整で、Angleでは調整できない。
            Chart.YAxis.Title.Angle = 0;
            Chart.YAxis.Labels.Style = AxisLabelStyle.None;
            Chart.YAxis.Labels.CustomSize = 8;     // 文字サイズ
            Chart.YAxis.Labels.Visible = true;

            // 目盛を消す
            Chart.XAxis.Ticks.Visible = Chart.XAxis.MinorTicks.Visible = false;
            Chart.YAxis.Ticks.Visible = Chart.YAxis.MinorTicks.Visible = false;

            // Runs after the axis ranges are set, so the groove labels and lines are placed in the
            // final millimetre scale.
            DrawGrooves();

            // Removing the handler before adding it means repeated Draw calls leave exactly one
            // AfterDraw subscription.
            Chart.AfterDraw -= OnChartAfterDraw;
            Chart.AfterDraw += OnChartAfterDraw;
            Chart.Refresh();
        }

        private void OnChartAfterDraw(object sender, Graphics3D g)
        {
            // The text box is painted last, so it sits on top of the groove arrow.
            AfterDrawAxisArrow(g);
            AfterDrawGrooveArrow(g);
            AfterDrawGrooveText(g);
        }

        /// <summary>
        /// Sets margins so the plot area matches the table shape. For a 5000×2000 table on a
        /// 1000×600 chart, tableRatio is (1, 0.4) and tableSize is 1000×400. deltaX is 1, deltaY is
        /// 1.5, and delta is 1, so the plot becomes 1000×400. With left alignment, the margins are
        /// 4 left, 104 bottom, 4 right and 104 top.
        /// </summary>
        public void AdjustSize()
        {
            // テーブル比率
            float tableSizeMin = (TableSizeX, TableSizeY).Min().ToOver(1).ToFloat();
            // The larger table side gets ratio 1 and the smaller side is scaled by min/max, which
            // keeps the X to Y proportion.
            SizeF tableRatio = new SizeF(tableSizeMin / TableSizeY, tableSizeMin / TableSizeX);

            int windowSize = (Chart.Width, Chart.Height).Max();
            SizeF tableSize = new SizeF(windowSize * tableRatio.Width, windowSize * tableRatio.Height);
            float deltaX = Chart.Width / tableSize.Width;
            float deltaY = Chart.Height / tableSize.Height;
            // The smaller factor shrinks the table just enough to fit both the chart width and its
            // height.
            float delta = (deltaX, deltaY).Min();

            float deltaWidth = tableSize.Width * delta;
            float deltaHeight = tableSize.Height * delta;

            float marginLeft; float marginBottom;
            if (AlignHoriznLeft)
            {
                marginLeft = 4;
                marginBottom = (Chart.Height - deltaHeight) / 2 + 4;
                // Left alignment puts all spare width into the right margin.
                float marginRight = Chart.Width - deltaWidth + 4;
                Chart.Panel.SetMargin(marginLeft, marginBottom, marginRight, marginBottom);
            }
            else
            {
                // Centred mode splits the spare width equally between the left and right margins.
                float marginX = (Chart.Width - deltaWidth) / 2 + 4;
                marginBottom = (Chart.Height - deltaHeight) / 2 + 4;
                Chart.Panel.SetMargin(marginX, marginBottom, marginX, marginBottom);
            }
        }

        /// <summary>
        /// 溝を描画
        /// </summary>
        void DrawGrooves()
        {
            Chart.XAxis.Grid.Visible = false;
            // Clearing the labels first means Items[i] below is the label added in the same pass,
            // given that Times() counts indices up from zero.
            Chart.XAxis.Labels.Items.Clear();

            // 色
            Color grooveColor = ColorMixIn.Blend(Color.Black, Color.White, 0.8);

            // Removes the previous groove series so that changing GrooveNum does not leave stale
            // lines behind.
            foreach (var oldGroove in grooveShapes)
            {
                Chart.Series.Remove(oldGroove);
            }
            grooveShapes.Clear();

            foreach (int i in GrooveNum.Times())
            {
                double grooveXpos = GrvXPos(i);

                // 文字を乗せる
                Chart.XAxis.Labels.Items.Add(grooveXpos, $"{i + 1}");

                // 文字の設定
                Chart.XAxis.Labels.Items[i].Font.Color = Chart.XAxis.Labels.Font.Color;

                // 溝を描く
                Steema.TeeChart.Styles.Shape groove = Chart.AddShape(
                    grooveXpos, 0,
                    grooveXpos, TableSizeY.ToDbl(),
                    grooveColor,
                    ShapeStyles.VertLine);
                groove.Pen.Color = grooveColor;
                groove.Pen.Width = 2;
                groove.Pen.Style = System.Drawing.Drawing2D.DashStyle.Dash;
                grooveShapes.Add(groove);
            }
        }

        /// <summary>
        /// 軸矢印を描画
        /// </summary>
        /// <param name="g"></param>
        void AfterDrawAxisArrow(Graphics3D g)
        {
            Color arrowColor = Color.White;
            int arrowDeltaLen = 8;
            int arrowWidth = 3;
            int arrowHeadWidth = 6;
            int arrowHeadHeight = 8;
            // Axis start and end pixel positions; the arrows are drawn 8 pixels outside the axis
            // lines.
            int xBasePixPos = Chart.XAxis.IStartPos;        // 軸交差地点
            int xBasePixPosEnd = Chart.XAxis.IEndPos;        // 軸終了地点
            int yBasePixPos = Chart.YAxis.IStartPos;
            int yBasePixPosEnd = Chart.YAxis.IEndPos;

            // 矢印リスト
            var arrows = new List<(Point, Point)>();
            // A horizontal arrow the length of the X axis, offset 8 pixels from the Y axis start
            // position.
            arrows.Add((
                new Point(xBasePixPos, yBasePixPos - arrowDeltaLen),
                new Point(xBasePixPosEnd, yBasePixPos - arrowDeltaLen)));
            // A vertical arrow the length of the Y axis, offset 8 pixels to the left of the X axis
            // start.
            arrows.Add((
                new Point(xBasePixPos - arrowDeltaLen, yBasePixPos),
                new Point(xBasePixPos - arrowDeltaLen, yBasePixPosEnd)));

            foreach (var arrow in arrows)
            {
                // ペンの色
                (Point start, Point end) = arrow;
                g.Pen.Width = arrowWidth;
                g.Pen.EndCap = System.Drawing.Drawing2D.LineCap.Round;
                g.Pen.Color = arrowColor;
                g.Brush.Color = arrowColor;

                // 矢印を加えます
                g.Arrow(
                    true,
                    start, end,
                    arrowHeadWidth, arrowHeadHeight,
                    0, 1.0);
                // Drawn a second time in reverse so that both ends get a head.
                g.Arrow(
                    true,
                    end, start,
                    arrowHeadWidth, arrowHeadHeight,
                    0, 1.0);
            }
        }

        /// <summary>
        /// 溝矢印を描画
        /// </summary>
        /// <param name="g"></param>
        void AfterDrawGrooveArrow(Graphics3D g)
        {
            // 範囲外ならなし
            if (GrooveNum <= GrvArrowIndex + 1)
            {
                return;
            }

            Color arrowColor = Color.LightYellow;

            int arrowWidth = 3;
            int maxArrowHeadWidth = 15;
            int maxArrowHeadHeight = 8;

            // 矢印の位置
            double grvArrowStartPos = GrvXPos(GrvArrowIndex);
            double grvArrowEndPos = grvArrowStartPos + GrvPitch;
            double grvArrowYPos = GrvArrowYPos;

            g.Pen.Color = arrowColor;
            g.Pen.Width = arrowWidth;
            g.Pen.EndCap = System.Drawing.Drawing2D.LineCap.Round;
            g.Brush.Color = arrowColor;

            // 矢印の座標
            Point grvArrowStartPixPos = new Point(GetPixPosX(grvArrowStartPos), GetPixPosY(grvArrowYPos));
            Point grvArrowEndPixPos = new Point(GetPixPosX(grvArrowEndPos), GetPixPosY(grvArrowYPos));

            // 矢尻幅
            double ratio = (grvArrowEndPixPos.X - grvArrowStartPixPos.X, 30).Min().ToDbl() / 30d;
            int arrowHeadWidth = (maxArrowHeadWidth * ratio).ToInt();
            int arrowHeadHeight = (maxArrowHeadHeight * ratio).ToInt();

            // 両矢印を加えます
            g.Arrow(true, grvArrowStartPixPos, grvArrowEndPixPos,
                arrowHeadWidth, arrowHeadHeight, 0, 1.0);
            g.Arrow(true, grvArrowEndPixPos, grvArrowStartPixPos,
                arrowHeadWidth, arrowHeadHeight, 0, 1.0);
        }

        /// <summary>
        /// 溝矢印の文字を描画する
        /// </summary>
        /// <param name="g"></param>
        void AfterDrawGrooveText(Graphics3D g)
        {
            // 範囲外ならなし
            if (GrooveNum <= GrvArrowIndex + 1)
            {
                return;
            }

            // 矢印の位置
            double grvArrowCenterPos = GrvXPos(GrvArrowIndex) + GrvPitch / 2;
            double grvArrowYPos = GrvArrowYPos;

            // 着脱矢印の座標
            int grvArrowPixPosX = GetPixPosX(grvArrowCenterPos) - 50;
            int grvArrowPixPosY = GetPixPosY(grvArrowYPos) - 40;

            // 矢印文字
            int grvArrowTextWidth = g.TextWidth(GrooveArrowText).ToInt();
            int grvArrowTextHeight = g.TextHeight(GrooveArrowText).ToInt();
            Rectangle grvArrowRect = new Rectangle(grvArrowPixPosX, grvArrowPixPosY, grvArrowTextWidth, grvArrowTextHeight);

            // 矩形
            g.Brush.Color = Color.LightYellow;
            g.Brush.Solid = true;
            // With the pen hidden, the yellow box is filled without an outline.
            g.Pen.Visible = false;
            Rectangle rectFrame = grvArrowRect;
            // Pads the background box by 8 pixels on each side horizontally and 4 pixels
            // vertically around the measured text.
            rectFrame.Inflate(8, 4);
            g.Rectangle(rectFrame);

            // 文字を書き込む
            g.Font.Color = Color.Black;
            g.TextOut(grvArrowRect.X, grvArrowRect.Y, GrooveArrowText);
        }

        /// <summary>
        /// ピクセル座標Ｘを返します。
        /// </summary>
        /// <param name="mm"></param>
        /// <returns></returns>
        int GetPixPosX(double mm)
        {
            // Converts a millimetre value to a pixel using the X axis's current scale. It is only
            // meaningful during or after a draw, which is why it is called from AfterDraw.
            return Chart.XAxis.CalcXPosValue(mm);
        }

        /// <summary>
        /// ピクセル座標Ｙを返します。
        /// </summary>
        /// <param name="mm"></param>
        /// <returns></returns>
        int GetPixPosY(double mm)
        {
            return Chart.YAxis.CalcYPosValue(mm);
        }
    }
}
