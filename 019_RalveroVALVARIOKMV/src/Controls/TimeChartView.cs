/*
 * Fills the process-number combo box from operation records, relabels the sub-graph's time axis,
 * opens a cut-result breakdown from a sub-graph click, and handles the export menu commands for
 * cut results, images, sensor data and the time-chart workbook. It also builds one pie chart per
 * date showing how much of the day was spent at each concurrency count. Each pie chart and a
 * separator line go onto a scrolling panel and into per-date dictionaries. Resizing refits bar
 * heights before the main graph's bar text is redrawn.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using Steema.TeeChart;
using Steema.TeeChart.Styles;
using Ralvero.VALVARIO.KMLib;
using Ralvero.VALVARIO.KMLib.Mc;
using Ralvero.VALVARIO.KMLib.Operation;
using Ralvero.VALVARIO.KMLib.TimeChartFuncs;
using Ralvero.VALVARIO.KMLib.ToolRelated;
using Ralvero.VALVARIO.KMLib.Work;
using Ralvero.VALVARIO.KMV.Forms;
using Ralvero.Common.Data;
using Ralvero.Common.UI;
using GalleVio;
using Ionic.Zip;

namespace Ralvero.VALVARIO.KMV.Controls
{
    public partial class TimeChartView : LoadViewBase
    {
        /// <summary>
        /// 稼働情報から工程名リストを抽出し、工程名リストボックスに入れる
        /// </summary>
        private void SetProcessNames()
        {
            // The "-" entry is seeded first so the unset-process choice is always present, and it
            // is selected at the end.
            List<string> processStrs = new List<string>() { "-" };

            // Flattens every operation list across all paths and scans them in parallel. An
            // operation qualifies when its begin or end date lies in the configured range and its
            // type passes IsPrgExec(true). Line breaks in process strings become ":" so each fits
            // on one combo-box line.
            OperationsDic.Values.SelectMany(x => x.PathItems.Values).SelectMany(x => x.Values)
                .AsParallel()
                .ForAll(ops =>
                {
                    List<string> prcs = ops
                        .Where(x => (
                            x.EndDate.Date.IsBetween(Config.BeginDate, Config.EndDate) ||
                            x.BeginDate.Date.IsBetween(Config.BeginDate, Config.EndDate)
                        ) && x.Type.IsPrgExec(true))
                        .Select(x => x.GetProcessStr(true).ReplaceCRLF(":"))
                        .Distinct()
                        .ToList();

                    // processStrs is a plain List shared by all parallel workers, so appending
                    // must happen under the lock.
                    lock (processStrs)
                    {
                        processStrs.AddRange(prcs);
                    }
                });

            // Distinct inside each worker does not remove duplicates across lists, and parallel
            // completion order varies, so the list is deduplicated again and then sorted.
            processStrs = processStrs.Distinct().ToList();

            processStrs.Sort();

            // "-" is displayed as resource text 31 while the stored item stays "-", which is why
            // SelectItem("-") can find it.
            cboPrgNo.Items.Set(processStrs, x => x.Equals("-") ? ResStr(31) /* 工程番号未設定 */ : x);
            cboPrgNo.RefreshDropDownWidth();

            cboPrgNo.SelectItem("-");
        }

        /// <summary>
        /// 時間軸変更
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void subGraph_GetAxisLabel(object sender, GetAxisLabelEventArgs e)
        {
            if (sender == subGraph.XAxis)
            {
                DateTime label = e.LabelText.ToDateTime();
                // Whole days between SubGraphMinDt and the label. If the minimum is day 1 00:00
                // and the label is day 3 04:00, days is 2 and the label gets the prefix "2."
                // before the time text. On the first day no prefix is added.
                int days = Math.Max(Math.Abs((SubGraphMinDt - label).Days), 0);

                e.LabelText = (days > 0 ? string.Format("{0}.", days) : "") +
                              label.ToHHMMSS(false);
            }
        }

        /// <summary>
        /// 小グラフクリック
        /// 加工過程を内訳表示する
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void subGraph_MouseClick(object sender, MouseEventArgs e)
        {
            if (e.Button.IsNot(MouseButtons.Left))
            {
                return;
            }

            // A left press that moved 10 or more before release counts as a drag, not a click.
            if (subGraph.MouseLeftDownDistance >= 10)
            {
                return;
            }

            // SubGraphInfo.McInfo is cast to MachineInfoKey. Machines whose major type lacks
            // result support get a three-second toast instead.
            if (((MachineInfoKey)SubGraphInfo.McInfo).MajorType.ResultSupport().Not())
            {
                Toast.Show(ParentForm, ResStr(50) /* 選択した工作機械は加工過程情報はありません。 */, 3000);
                return;
            }

            if (SubOperations.IsNullOrEmpty())
            {
                return;
            }

            // Works on a clone so that setting TargetMc does not change this view's own Result.
            LoadResult loadResult = Result.Clone2();
            loadResult.Config.TargetMc = SubGraphInfo.McInfo;

            Skin.ExceptionMsg(() =>
            {
                // Opens at the first sub-operation's cut begin date with no specific tool. Any
                // exception is routed through Skin.ExceptionMsg.
                new CutResult(loadResult).Show(SubOperations.First().CutBeginDate, Tool.InvalidNo,
                    ((MachineInfoKey)SubGraphInfo.McInfo).McId, -1, SubGraphPathIndex);
            });
        }

        /// <summary>
        /// サイズが変わったら、バーの高さを合わせる
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void TimeChartView_SizeChanged(object sender, EventArgs e)
        {
            // Bar heights are set before the bar text so the text is placed against the new sizes.
            this.SetBarsHeightFromGraphSize();
            this.SetBarText(graph);
        }

        /// <summary>
        /// 出力(加工過程)(一括)
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void tsmOutputCutResult_Click(object sender, EventArgs e)
        {
            var frm = new BatchOutputCutResultForm(GetFirstCutResult());
            // Cancelling the dialog skips the output entirely.
            if (frm.ShowDialogAndDispose(this).IsNotOk())
            {
                return;
            }

            OutputCutResults(frm.BeginDate, frm.EndDate, frm.BeginTime, frm.EndTime, frm.SavePath,
                frm.Interval);
        }

        /// <summary>
        /// グラフの画像を出力
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void tsmOutputImage_Click(object sender, EventArgs e)
        {
            MakeImageFile();
        }

        /// <summary>
        /// 出力(センサーデータのExcel)
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void tsmOutputSensorDataExcel_Click(object sender, EventArgs e)
        {
            var infos = IndexInfos.ToList(x => (x.McInfo, x.Date));
            Program.PluginMng.WriteEnOceanSensorDataExcels(infos);
        }

        /// <summary>
        /// タイムチャート出力
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void tsmTimeChart_Click(object sender, EventArgs e)
        {
            // The default file name is the document path plus the graph type name and the current
            // timestamp.
            string writePath = KmSaveFileDialog.ShowAndOpen(this, new List<string>() { "xlsx" },
                $@"{Program.DocPath}\{Config.GraphType.Name(string.Empty)}_{DateTime.Now:yyyyMMddHHmmss}");

            if (writePath.IsNullOrEmpty())
            {
                return;
            }

            // If the export fails under the progress dialog, an exception is raised, so the saved
            // toast only appears after success.
            if (Skin.Progress(ResStr(32) /* データ出力処理中... */,
                () => new ExcelOutPutSeq(VisibleInfos, OperationsDic, InfoMcErrors,
                    null, null).OutPut(writePath)).Not())
            {
                Program.ThrowException();
            }

            Toast.Show(ResStr(34) /* 保存しました。 */);
        }

        private void UpdatePieChart(DateTime date, List<OperationConcurrentTime> concurrentTimes)
        {
            var pie = MakeTChart();
            Steema.TeeChart.Styles.Pie series = MakePie();
            pie.Series.Add(series);
            pie.Series[0].Clear();
            Dictionary<int, double> concurrentNumTimeslabel = new Dictionary<int, double>();

            // Starts at a whole day (1.0), and each concurrency count's share of the day is
            // subtracted. The remainder becomes the zero-concurrency slice. For example, 6 h at
            // count 1 and 3 h at count 2 give 0.25 and 0.125, leaving 0.625 for key 0.
            var oneDayTotalSeconds = 1.0;
            //同時数ごとの時間を計算
            if (concurrentTimes.Count != 0)
            {
                var max = concurrentTimes.Max(x => x.ConcurrentNumber);//最大同時数

                // Every count from 1 to max is added, even counts with no spans, which yields
                // zero-valued slices.
                for (int i = 1; i <= max; i++)
                {
                    // 同時数ごとの時間
                    var time = concurrentTimes.Where(x => x.ConcurrentNumber == i)
                         .Select(x => x.Span()).Sum();
                    //1日に対する割合
                    var value = time.TotalSeconds / new TimeSpan(1, 0, 0, 0).TotalSeconds;

                    //1日の時間を減らす
                    oneDayTotalSeconds -= value;

                    //Valueを追加
                    concurrentNumTimeslabel.Add(i, value);
                }
            }

            //0 個のラベル
            concurrentNumTimeslabel.Add(0, oneDayTotalSeconds);


            // Keys are sorted descending so the highest concurrency slice is added to the pie
            // first.
            var labelKeys = concurrentNumTimeslabel.Keys.ToList();
            labelKeys.Sort();
            labelKeys.Reverse();


            foreach (var key in labelKeys)
            {
                // Labels use resource text 42 formatted with the count. The colour is the
                // bar-graph colour for that count, blended 20% toward black.
                pie.Series[0].Add(
                    concurrentNumTimeslabel[key],
                    ResStr(42).FormatStr(key),
                    KMLib.Controls.Gui.GetBarGraphColor(key).Blend(Color.Black, 0.2)
                );
            }

            var l = MakeLine();
            // Dictionary.Add throws if this date already has a line or pie, so each date must be
            // built once.
            DateConcurrentStopLines.Add(date, l);
            pnlPieChartScroll.Controls.Add(l);

            DateConcurrentStopPieCharts.Add(date, pie);
            pnlPieChartScroll.Controls.Add(pie);
        }

        private void btnBandEdit_Click(object sender, EventArgs e)
        {
            DialogResultMixIn.IfNotOkThenCancel
                (
                    new TimeChartBandForm
                    {
                        ApplyAction = () => DrawGraph(true)
                    }
                    .ShowDialogAndDispose(Program.MainForm)
                );
            // The graph is redrawn once more after the dialog closes.
            DrawGraph(true);
        }

        /// <summary>
        /// 使用中のリソースをすべてクリーンアップします。
        /// </summary>
        /// <param name="disposing"></param>
        protected override void Dispose(bool disposing)
        {
            // Only the designer components are released here before the base class disposes.
            if (disposing && components != null)
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

    }
}
