/*
 * Runs the wave-matching step of a learning wizard: the user switches wave matching on, picks a
 * data column, drags two bands on a trend graph and sets a similarity threshold, typed or
 * computed. Flow binds these controls to Config.WaveMatching in a fixed order, and the bands are
 * stored there as sample indexes into Item.Xs rather than as times. OnNavigatingInner prepares the
 * graph and legend and recomputes the wave item. ScaleRefresh is shared state: it is set after
 * each recompute and cleared by the next draw.
 */
using Ralvero.Common;
using Ralvero.Common.Data;
using Ralvero.Common.UI;
using static Ralvero.VALVARIO.AbnormalDetectionAiPlugin.ViewerPlugin;
using Ralvero.VALVARIO.KMLib.Controls;
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;

namespace Ralvero.VALVARIO.AbnormalDetectionAiPlugin.Pages
{
    /// <summary>
    /// 波形合わせページ
    /// </summary>
    internal partial class WaveMatchingPage : LearningPageBase
    {
        /// <summary>グラフの軸を更新するか</summary>
        private bool ScaleRefresh { get; set; }

        /// <summary>コンストラクタ</summary>
        public WaveMatchingPage()
        {
            InitializeComponent();
            Gui.Init(this);

            label1.Text = ResStr(6);
            blnEnabled.FalseText = ResStr(7);
            blnEnabled.TrueText = ResStr(8);
            label4.Text = ResStr(9);
            label2.Text = ResStr(10);
            label3.Text = ResStr(11);
            btnMatchThresholdCalc.Text = ResStr(12);
            label7.Text = ResStr(13);
        }

        /// <summary>戻りボタンが使用可能か</summary>
        public override bool CanUsePrevButton => true;

        /// <summary>次へボタンが使用可能か</summary>
        public override bool CanUseNextButton => true;

        /// <summary>
        /// 「次へ...」ボタンの処理
        /// </summary>
        public override void GoForward()
        {
            // ValidateWaveMatching runs before NavigateNext, so if it throws, the page is not
            // left.
            OnCtlChange(true);
            LearningConfigMixIn.ValidateWaveMatching(Config);
            NavigateNext();
        }

        /// <summary>編集フロー</summary>
        protected override EditorFlow<LearningSeq> Flow
        {
            get
            {
                // Steps run in the order added, so the column list is rebuilt before cboTrendType
                // is bound to ColIndex, and TriggerWave is taken only after the band indexes are
                // on the graph.
                var ef = new EditorFlow<LearningSeq>(Seq);
                ef.Add(blnEnabled, x => x.Config.WaveMatching.Enabled);
                ef.Add(() => pnlTrendType.Visible = Config.WaveMatching.Enabled);
                ef.Add(() =>
                {
                    cboTrendType.Items.Set(Config.CsvColIndexes, i => Result.ColNames.ValueOrDefault(i));
                });
                ef.Add(cboTrendType, @_ => Config.WaveMatching.ColIndex);
                ef.Add(() => pnlGraph.Visible = Config.WaveMatching.Enabled);
                ef.AddConfigToCtl(() =>
                {
                    graph.SetItems(new[] { Item }.ToList());

                    // The second argument is the x used when the stored index yields none, so an
                    // unset trigger band spans the whole wave, from the first to the last sample.
                    var triggerStart = Item.Xs.ValueOrDefault(Config.WaveMatching.TriggerStartIndex, Item.Xs.FirstOrDefault()).Sec();
                    var triggerEnd = Item.Xs.ValueOrDefault(Config.WaveMatching.TriggerEndIndex, Item.Xs.LastOrDefault()).Sec();
                    graph.SetVBandValue(triggerStart.ToDblForTChart(), triggerEnd.ToDblForTChart(), TriggerColor);

                    var aiStart = Item.Xs.ValueOrDefault(Config.WaveMatching.AiStartIndex, Item.Xs.FirstOrDefault()).Sec();
                    var aiEnd = Item.Xs.ValueOrDefault(Config.WaveMatching.AiEndIndex, Item.Xs.LastOrDefault()).Sec();
                    graph.SetVBand2Value(aiStart.ToDblForTChart(), aiEnd.ToDblForTChart(), AiColor);

                    // Axes are rescaled only on the first draw after the item was recomputed or
                    // the page was entered; band drags redraw at the current scale.
                    graph.Draw(ScaleRefresh);
                    ScaleRefresh = false;
                });

                // TriggerWave is re-cut from the item's Ys between the trigger indexes on every
                // pass, so it follows each band drag.
                ef.Add(() => Config.WaveMatching.TriggerWave = Result.WaveMatchingItem.GetYs(Config.WaveMatching.TriggerStartIndex, Config.WaveMatching.TriggerEndIndex));
                ef.Add(() => pnlMatchThreshold.Visible = Config.WaveMatching.Enabled);
                ef.Add(numMatchThreshold, x => x.Config.WaveMatching.MatchThreshold, x => x.Config.WaveMatching.MatchThresholdRange);

                return ef;
            }
        }

        private LearningItemForViewer Item { get { return Result.WaveMatchingItem; } }

        private void ctl_CtlChange(object sender, EventArgs e)
        {
            OnCtlChange(true);
        }

        /// <summary>
        /// ナビゲーション時（移動前）の処理
        /// </summary>
        protected override void OnNavigatingInner()
        {
            // The null-conditional leaves the label null when no item matches the first OK key or
            // there is none.
            lblDate.Text = Result.GetItem(Config.OkItemKeys.FirstOrDefault())?.TargetStartDateStr;

            graph.Init(Config, new[] { Item }.ToList(), true);
            ScaleRefresh = true;

            //設置したlegendViewに凡例を追加
            List<LegendViewItem> items = new List<LegendViewItem>();
            items.Add(new LegendViewItem(ResStr(1), TriggerColor));
            items.Add(new LegendViewItem(ResStr(2), AiColor));
            legendView.SetItems(items);
            legendView.ForeColor = Gui.TextColor;

            RefreshValue();
        }

        private Color TriggerColor => Color.Red;

        private Color AiColor => Color.Cyan;

        /// <summary>グラフ上でのVBandドラッグ時</summary>
        private void graph_VBandDragged(object sender, EventArgs e)
        {
            // Chart positions go back to seconds and then to the nearest sample; for samples at
            // 2.0 s and 2.5 s, an edge dropped at 2.4 s stores the index of 2.5 s.
            Config.WaveMatching.TriggerStartIndex = Item.Xs.GetNearestIndex(graph.VBandStartValue.ToTimeSpanForTChart().TotalSeconds.ToFloat());
            Config.WaveMatching.TriggerEndIndex = Item.Xs.GetNearestIndex(graph.VBandEndValue.ToTimeSpanForTChart().TotalSeconds.ToFloat());

            Config.WaveMatching.AiStartIndex = Item.Xs.GetNearestIndex(graph.VBand2StartValue.ToTimeSpanForTChart().TotalSeconds.ToFloat());
            Config.WaveMatching.AiEndIndex = Item.Xs.GetNearestIndex(graph.VBand2EndValue.ToTimeSpanForTChart().TotalSeconds.ToFloat());

            OnCtlChange(false);
        }

        private void btnMatchThresholdCalc_Click(object sender, EventArgs e)
        {
            OnCtlChange(true);
            // Progress returns the lambda's result, so the threshold is set and the config
            // validated before OnCtlChange(false) and the toast.
            var value = Skin.Progress(ResStr(3), () => Result.CalcWaveMatchingThreshold(Seq));
            Config.WaveMatching.MatchThreshold = value;
            Config.Validate();
            OnCtlChange(false);
            Toast.Show(ResStr(4));
        }

        private void cboTrendType_SelectedIndexChanged(object sender, EventArgs e)
        {
            OnCtlChange(true);
            // The item is recomputed for the newly chosen column, which also schedules an axis
            // rescale.
            RefreshValue();
            OnCtlChange(true);
        }

        private void RefreshValue()
        {
            Skin.Progress(ResStr(5), () =>
            {
                Result.RefreshWaveMatchingItem(Seq);
            });
            // Set after the recompute so that the next Flow draw fits the axes to the new data.
            ScaleRefresh = true;
        }

        /// <summary>リソース文字列を取得</summary>
        /// <param name="no">文字列番号</param>
        private static string ResStr(int no)
        {
            // Every string on this page comes from the "WaveMatchingPage" section, looked up by
            // number.
            return ViewerPlugin.ResStr.Get("WaveMatchingPage", no);
        }

    }
}
