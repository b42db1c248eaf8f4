/*
 * Drives the wizard step where the user picks which program rows (spans) abnormal detection uses,
 * showing normal and abnormal trend graphs above a program code viewer. On navigation,
 * OnNavigatingInner rebuilds the first-cut result, copies its program codes into Config,
 * initialises both graphs and the viewer, and starts an asynchronous value refresh. The Flow
 * property describes how Config and the controls map to each other. Control events funnel into
 * OnCtlChange, and the async callback redraws only once the page has loaded and is still current.
 */
using Ralvero.Common.Data;
using Ralvero.Common.UI;
using Ralvero.VALVARIO.KMLib.Mc;
using Ralvero.VALVARIO.KMLib.Work;
using GalleVio.Ai;
using System;
using System.Linq;
using System.Windows.Forms;

namespace Ralvero.VALVARIO.AbnormalDetectionAiPlugin.Pages
{
    internal partial class RowPage : LearningPageBase
    {
        /// <summary>
        /// Set to true whenever new data arrives and consumed once by the graph-drawing step, which
        /// resets it to false so later redraws keep the user's zoom.
        /// </summary>
        private bool ScaleRefresh { get; set; }

        /// <summary>
        /// Stays false until the deferred Load callback runs, so OnCtlChangeIfLoaded ignores
        /// selection and refresh notifications that arrive earlier.
        /// </summary>
        private bool IsLoaded { get; set; }

        public RowPage()
        {
            InitializeComponent();
            KMLib.Controls.Gui.Init(this);

            label2.Text = ResStr(1);
            lblTrendType.Text = ResStr(2);
            label20.Text = ResStr(3);
            label21.Text = ResStr(4);
            blnPrgSpansUse.FalseText = ResStr(5);
            blnPrgSpansUse.TrueText = ResStr(6);
        }

        public override bool CanUsePrevButton
        {
            get { return true; }
        }

        public override bool CanUseNextButton
        {
            get { return true; }
        }

        /// <summary>
        /// Control values are written to Config before ValidatePrgSpans, because validation reads
        /// the spans from Config.
        /// </summary>
        public override void GoForward()
        {
            OnCtlChange(true);
            LearningConfigMixIn.ValidatePrgSpans(Config);
            NavigateNext();
        }

        /// <summary>
        /// A new flow is built on every read, and its steps run in the order added. The trend
        /// combo's source depends on SrcDataType: process data lists TrendInfos bound to
        /// SelectedTrendInfo, otherwise CSV column indexes named via ColNames and bound to
        /// SelectedColIndex.
        /// </summary>
        protected override EditorFlow<LearningSeq> Flow
        {
            get
            {
                var flow = new EditorFlow<LearningSeq>(Seq);
                flow.Add(blnPrgSpansUse, x => x.Config.PrgSpansUse);
                flow.Add(() => pnlPrgSpans.Visible = Config.PrgSpansUse);
                if (Config.SrcDataType.IsProcess())
                {
                    flow.Add(() => cboTrendType.Items.Set(Seq.Config.TrendInfos, x => x.NameWithUnit));
                    flow.Add(cboTrendType, _ => Result.SelectedTrendInfo);
                }
                else
                {
                    // Indexes without an entry in ColNames get the default value as their display
                    // text.
                    flow.Add(() => cboTrendType.Items.Set(Seq.Config.CsvColIndexes,
                        i => Result.ColNames.ValueOrDefault(i)));
                    flow.Add(cboTrendType, _ => Result.SelectedColIndex);
                }

                flow.AddConfigToCtl(() =>
                {
                    lblName.Text = Result.FirstCutResult.BeginDate.ToYYMMDD_HHMMSS(false);
                    prg.SetSelectedSpans(LearningConfigMixIn.GetPrgSpans(Config));
                    prg.Draw();
                });

                flow.AddCtlToConfig(() =>
                {
                    LearningConfigMixIn.SetPrgSpans(Config, prg.SelectedSpans, prg.Result, prg.Path);
                });

                // Both graphs get the same Y scale and the same vertical bands, derived from the
                // configured spans, so normal and abnormal traces can be compared directly.
                flow.AddConfigToCtl(() =>
                {
                    okGraph.Draw(ScaleRefresh);
                    ngGraph.Draw(ScaleRefresh);
                    okGraph.SynchronizeYScale(ngGraph);
                    ScaleRefresh = false;
                    var xRanges = LearningConfigMixIn.GetPrgTimeSpanRanges(Config, prg.Result, Result);
                    okGraph.SetVBandsValue(xRanges);
                    ngGraph.SetVBandsValue(xRanges);
                });
                return flow;
            }
        }

        /// <summary>
        /// Program codes are copied from the freshly rebuilt first-cut result, so that refresh must
        /// come first.
        /// </summary>
        protected override void OnNavigatingInner()
        {
            ScaleRefresh = true;

            Result.RefreshFirstCutResult(Seq);

            Config.PrgCodes = Result
                .FirstCutResult
                .TargetPathPrgCodes
                .Items
                .ToDictionary(x => x.Key, x => x.Value.ToList());

            // A span is hidden when tool-number filtering is on and its tool number differs, or
            // when log-number filtering is on and its log number differs.
            prg.GetSpanVisibleFunc = (prgSpan, toolSpan) =>
            {
                var ret = true;
                if (Config.ToolNoValid && toolSpan?.ToolNo != Config.ToolNo) ret = false;
                if (Config.LogNoValid && prgSpan?.LogNo != Config.LogNo) ret = false;
                return ret;
            };
            okGraph.Init(Config, Result.Items, true);
            ngGraph.Init(Config, Result.Items, false);

            var fcr = Seq.Result.FirstCutResult;
            prg.Init(fcr, fcr.TargetPathResult, fcr.TargetPathNo);

            RefreshValueAsync();
        }

        /// <summary>
        /// The two ScaleChanged handlers mirror each other so zooming either graph zooms the other.
        /// </summary>
        private void okGraph_ScaleChanged(object sender, EventArgs e)
        {
            ngGraph.CopyScaleXy(okGraph);
        }

        private void ngGraph_ScaleChanged(object sender, EventArgs e)
        {
            okGraph.CopyScaleXy(ngGraph);
        }

        /// <summary>
        /// While a value refresh is running, the page only redraws from Config; otherwise it stores
        /// the selection and starts a new refresh.
        /// </summary>
        private void cboTrendType_SelectedIndexChanged(object sender, EventArgs e)
        {
            if (Result.ValueRefreshing)
            {
                OnCtlChange(false);
            }
            else
            {
                OnCtlChange(true);
                RefreshValueAsync();
            }
        }

        private void RefreshValueAsync()
        {
            // The callback may run off the UI thread after the user has left this page, hence the
            // page check followed by marshalling.
            Action doAfter = () =>
            {
                // ページ移動済みなら処理を終了する。
                // このチェックは必要、渡された Page.this がメモリに残っていてグラフを描こうとするとエラーダイアログが大量に出るので注意
                if (NavigationFrame?.CurrentPage != this) return;

                BeginInvokeIfRequired(() =>
                {
                    ScaleRefresh = true;
                    Skin.ExceptionIgnore(() => OnCtlChangeIfLoaded(true));
                });
            };
            Result.RefreshValueAsync(Seq, doAfter);
        }

        private void prg_HighLightChange(object sender, EventArgs e) { }

        private void prg_SelectionChange(object sender, EventArgs e) { OnCtlChangeIfLoaded(true); }

        private void OnCtlChangeIfLoaded(bool doCtlToConfig)
        {
            // Controls may not be laid out yet, so the change is dropped.
            if (IsLoaded.Not()) return;
            OnCtlChange(doCtlToConfig);
        }

        private static string ResStr(int no)
        {
            return ViewerPlugin.ResStr.Get(nameof(RowPage), no);
        }

        private void RowPage_Load(object sender, EventArgs e)
        {
            // Deferring lets loading finish before the first redraw and splitter adjustment.
            BeginInvoke(new Action(() =>
            {
                IsLoaded = true;
                OnCtlChange(false);
                splitter1.AdjustPosition();
            }));
        }

        private void ctl_CtlChange(object sender, EventArgs e)
        {
            OnCtlChange(true);
        }
    }
}
