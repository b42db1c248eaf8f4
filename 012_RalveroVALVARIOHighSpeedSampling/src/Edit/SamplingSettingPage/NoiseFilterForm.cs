/*
 * Draws each noise-filtered channel twice on one chart: the values as read, in silver, and the
 * same values passed through the setting's filter, in a per-channel colour. GetChannels picks the
 * data source and writes which one it used into lblSource. Draw turns each sample index into a
 * time on the x axis. Draw runs from OnShown, under a progress display with exceptions reported
 * through Skin, so the window is already visible while the data is read.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using GalleVio.SqlServerModel;
using Ralvero.Common.Data;
using Ralvero.Common.UI;
using Ralvero.VALVARIO.KMLib.Controls;
using Ralvero.VALVARIO.KMLib.Forms;
using Ralvero.VALVARIO.KMLib.HighSamplings;
using Steema.TeeChart.Styles;

namespace Ralvero.VALVARIO.HighSpeedSamplingPlugin.Edit.SamplingSettingPage
{
    /// <summary>
    /// Shows what the setting's noise filter does: for each channel with the filter on, the
    /// measured values and the filtered ones. The values are the setting's latest measurement
    /// (last 30 days), else the trends of the run the setting is made from.
    /// </summary>
    internal class NoiseFilterForm : KmDialogBase
    {
        private readonly TChartEx graph = new TChartEx { Dock = DockStyle.Fill };
        private readonly Label lblSource = new Label { Dock = DockStyle.Top, Height = 28, TextAlign = ContentAlignment.MiddleLeft };
        private readonly EditSeq _editSeq;
        private readonly HighSpeedSamplingDetail _item;

        public NoiseFilterForm(EditSeq editSeq, HighSpeedSamplingDetail item)
        {
            _editSeq = editSeq;
            _item = item;
            Gui.Init(this);
            graph.Legend.Visible = true;
            pnlMain.Controls.Add(graph);
            pnlMain.Controls.Add(lblSource);
            AddButtons();
            Text = ResStr(1);
            ClientSize = new Size(900, 560);
            FormBorderStyle = FormBorderStyle.Sizable;
        }

        protected override void OnShown(EventArgs e)
        {
            base.OnShown(e);
            Skin.ExceptionMsg(() => Skin.Progress(ResStr(2), Draw));
        }

        /// <summary>Each filtered channel's values (name, values, ms between values).</summary>
        internal List<(string Name, List<double> Values, double IntervalMs)> GetChannels()
        {
            var ret = new List<(string, List<double>, double)>();
            // Only axes valid for the measuring device count, and valid[i] is paired with
            // data.Trends[i] below, so this list's order must match the trend order.
            var valid = _item.AxisDetails.Where(x => x.CheckValid(_item.MeasDevice)).ToList();
            // Takes the newest measurement between 30 days before today and today; when there is
            // none the result is null and the run's own trends are used instead.
            var meas = SelectSamplingMeasInfoForm.GetMeasInfos(_editSeq.EditItemMcInfo, _item, DateTime.Today.AddDays(-30), DateTime.Today)
                .OrderByDescending(x => x.MeasDateTime).FirstOrDefault();
            if (meas != null)
            {
                var data = _editSeq.ReadCutResult(meas).Result.TargetPathResult.HighSamplingResult;
                lblSource.Text = ResStr(3).FormatStr(meas.MeasDateTime.ToString("yyyy/MM/dd HH:mm:ss"));
                // Bounded by the shorter list so neither index overruns: with 4 valid axes and 3
                // trends, i runs from 0 to 2.
                for (var i = 0; i < Math.Min(valid.Count, data.TrendCount); i++)
                {
                    // A channel with the filter off is skipped but still uses up its index, which
                    // keeps later axes matched to their trends.
                    if (valid[i].NoiseFilterEnabled.Not()) continue;
                    ret.Add((valid[i].DisplayName(_item.MeasDevice), data.Trends[i].Select(x => (double)x).ToList(), data.Info.TrendInterval));
                }
                return ret;
            }
            // No measurement yet: the run's own trends show what the filter does.
            var path = _editSeq.CurrentCutResult?.TargetPathResult;
            lblSource.Text = ResStr(4);
            if (path == null) return ret;
            // Takes as many trends as there are filter-enabled axes, but at least one: with no
            // axis enabled, one trend is still drawn. Names come from the trend keys, not from the
            // axes.
            foreach (var trend in path.Trends.Take(Math.Max(1, valid.Count(x => x.NoiseFilterEnabled))))
            {
                ret.Add((trend.Key.ToString(), trend.Value.Select(x => (double)x).ToList(), path.TrendInterval));
            }
            return ret;
        }

        private void Draw()
        {
            // Removing the old series first means the chart holds only the lines of this call.
            graph.Series.Clear();
            foreach (var (ch, i) in GetChannels().AndIndex())
            {
                // Passing graph.Chart to the FastLine constructor adds the series to the chart, so
                // it is never added separately.
                var raw = new FastLine(graph.Chart) { Title = ch.Name, Color = Color.Silver };
                var filtered = new FastLine(graph.Chart) { Title = ch.Name + " (" + _item.NoiseFilterType.Name() + ")", Color = Gui.GetGraphColor(i) };
                var values = _item.NoiseFilterType.Filter(ch.Values, _item.NoiseFilterDataLength);
                // The x value is the sample index times the interval: with IntervalMs 0.5, sample
                // 10 sits at 5 ms.
                for (var j = 0; j < values.Count; j++)
                {
                    raw.Add(j * ch.IntervalMs, ch.Values[j]);
                    filtered.Add(j * ch.IntervalMs, values[j]);
                }
            }
        }

        static string ResStr(int no) => ViewerPlugin.ResStr.Get(nameof(NoiseFilterForm), no);
    }
}
