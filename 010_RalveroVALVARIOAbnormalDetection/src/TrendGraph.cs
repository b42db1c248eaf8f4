/*
 * Draws one line series per item whose key is in the OK or NG key list of the config, adding
 * selected items last and highlighting them so they sit in front. For CSV sources the points are
 * thinned by a rate taken from the total point count over all items. Axes are reset when
 * scaleRefresh is true or no manual scale is set; cut-result data with XAxisTypeAuto gets a time X
 * axis, the rest a numeric one starting at 1.
 */
using Ralvero.Common.Data;
using Ralvero.Common.UI;
using GalleVio.Ai;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows.Forms;

namespace Ralvero.VALVARIO.AbnormalDetectionAiPlugin
{
    // 波形グラフ
    class TrendGraph : GraphBase
    {
        // 描画
        public override void Draw(bool scaleRefresh)
        {
            // 線が重なっても見やすいように前面に移動する

            // 設定にある項目キー
            var itemKeys = IsOk ? Config.OkItemKeys : Config.NgItemKeys;

            // 項目一覧で設定にある項目を選択
            var itemsA = Items.Where(x => itemKeys.Contains(x.Key)).ToList();

            // 選択中の項目
            var itemsB = itemsA.Intersect(SelectedItems).ToList();

            // 選択されていない項目
            var itemsC = itemsA.Except(itemsB).ToList();

            // グラフ前面に移動
            itemsC.AddRange(itemsB);


            // --- 描画

            Graph.Series.Clear();

            // 描画用にデータ数から間引き率を算出
            double rate = 0;

            // The rate is the point count summed over every item divided by 1.Mega(); other source
            // types keep 0, so no thinning happens.
            if (Config.SrcDataType.IsCsv())
                rate = Items.Sum(x => x.Xs.Count) / 1.Mega().ToDbl();

            // 算出した間引き率を使って描画
            foreach (var item in itemsC)
            {
                Steema.TeeChart.Styles.Line line;

                List<float> ys = item.Ys.ToList();

                // Items with fewer than two points get no series. With rate at most 1 the full
                // count is kept; otherwise the count is divided by the rate, so 30,000 points at
                // rate 3 give 10,000, passed through ToOver(10).
                if (ys.Count > 1)
                {
                    // 描画間引き数
                    var thin = rate <= 1 ? ys.Count : (ys.Count.Div(rate, 0).ToInt()).ToOver(10);


                    // X を日付け形式に変換してデータ追加

                    // 異常データ
                    if (Config.SrcDataType.IsCutResult() && XAxisTypeAuto)
                    {
                        // X values are treated as seconds and converted to chart date-time values,
                        // matching the X range set below.
                        var xs = item.Xs.Select(x => x.Sec().ToDateTimeForTChart()).ToList();

                        // Thin takes both lists by ref, keeping xs and ys paired.
                        Graph.Thin(ref xs, ref ys, thin);

                        line = Graph.AddLineAndPointsSeries(xs, ys, item.Color);
                    }
                    // 正常データ
                    else
                    {
                        var xs = item.Xs.ToList();

                        Graph.Thin(ref xs, ref ys, thin);

                        line = Graph.AddLineAndPointsSeries(xs, ys, item.Color);
                    }

                    line.Pointer.Visible = false;

                    line.Title = item.Name;


                    line.LinePen.Width = 2;

                    // 点があたりから点データ表示
                    line.DblClick += Series_DblClick;

                    // The item is stored on the series so it can be mapped back from the line.
                    line.Tag = item;


                    // 表示対象データ無しにすず即座に再描画して、ジャンプを防ぐ
                    line.SetNullIfNaN();


                    // グラフ範囲内の選択された項目を目立たせる
                    if (itemsB.Any(x => x == item))
                    {
                        // 元の色に近いもの

                        var hsg = ColorMixIn.ToHsv(item.Color);

                        // Brightness is tripled and saturation cut to a third, each clamped to
                        // 0–1: V 0.3, S 0.9 becomes V 0.9, S 0.3.
                        hsg.V = (hsg.V * 3).ToBetween(0, 1);
                        hsg.S = (hsg.S / 3).ToBetween(0, 1);

                        line.Color = hsg.ToColor();


                        // 線を太くする
                        line.LinePen.Width = 4;
                    }
                }
            }


            // 軸更新時に軸データ点が重なるので
            // ダミー点を置いておく
            Graph.AddDummySeries();


            // 軸更新
            if (scaleRefresh || IsManualScale.Not())
            {
                // 異常データ
                if (Config.SrcDataType.IsCutResult() && XAxisTypeAuto)
                {
                    // The time range runs from zero seconds to the largest MaxX of any item, or 0
                    // when there are no items.
                    Graph.XAxis.Minimum = 0.Sec().ToDblForTChart();
                    Graph.XAxis.Maximum = Items.MaxOrDefault(x => x.MaxX, 0).Sec().ToDblForTChart();
                }
                // 正常データ
                else
                {
                    Graph.XAxis.Minimum = 1;
                    Graph.XAxis.Maximum = Items.MaxOrDefault(x => x.MaxX, 0).ToOver(1);
                }

                Graph.YAxis.AdjustMinMax(0.05);

                // Cleared so later draws keep rescaling until a manual scale is set again.
                IsManualScale = false;
            }


            // グラフの再描画
            Graph.Invalidate();
        }

        /// <summary>
        /// When false, cut-result data also takes the numeric X path.
        /// </summary>
        public bool XAxisTypeAuto { get; set; } = true;
    }
}
