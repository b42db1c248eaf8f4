/*
 * Shows a dialog that compares measured machining times against planned times for the tools of one
 * cut path. It builds a TimeStudyComparison from the cut result and path index, and Draw then
 * renders it in two places. One is a chart with stacked measured and plan bars per tool and a
 * cumulative-share line on the secondary axis. The other is a grid listing totals and per-tool
 * times for each aggregate type. Loading a plan workbook through the load button replaces the plan
 * data and redraws both views from the same comparison object.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;
using System.Xml.Serialization;
using Ralvero.Common;
using Ralvero.Common.Data;
using Ralvero.Common.UI;
using Ralvero.VALVARIO.KMLib;
using Ralvero.VALVARIO.KMLib.Forms;
using Ralvero.VALVARIO.KMLib.Controls;
using Ralvero.VALVARIO.KMLib.ToolRelated;
using Ralvero.VALVARIO.KMLib.Work;
using GalleVio;
using ActionEventArgs = Ralvero.Common.Data.ActionEventArgs;

namespace Ralvero.VALVARIO.KMV.Forms
{
    public partial class TimeStudyComparisonForm : KmDialogBase, IUserOperationInfo
    {
        /// <summary>
        /// Holds the measured and plan data; both the graph and the grid read only from this
        /// object, so replacing the plan here is enough for the next Draw to show it.
        /// </summary>
        private TimeStudyComparison Comparisons { get; set; }
        /// <summary>
        /// Zero-based path index; it is shown to the user as one-based and is also used to look up
        /// the path's tools for the graph labels.
        /// </summary>
        private int CurrentPathIndex { get; set; }
        private ICutResult Result { get; set; }
        /// <summary>
        /// X offset of each tool's plan bar from its measured bar; the tool label goes halfway
        /// between them at +0.2.
        /// </summary>
        private const double IntervalMeasuredToLocal = 0.4;
        public TimeStudyComparisonForm(ICutResult result, int pathIndex)
        {
            InitializeComponent();
            // In the designer there is no cut result, so setup stops after the controls exist.
            if (Program.IsDesignMode)
            {
                return;
            }

            Gui.Init(this);
            this.RefreshTabIndex();

            CurrentPathIndex = pathIndex; 
            // Ten points per page means five tools, because each tool contributes a measured point
            // and a plan point.
            graph.Page.MaxPointsPerPage = 10;
            graph.XAxis.Labels.CustomSize = 28;
            graph.XAxis.Labels.Style = Steema.TeeChart.AxisLabelStyle.Text;
            graph.XAxis.Labels.Separation = 0;
            graph.XAxis.Labels.Alternate = false;
            graph.XAxis.MinorTicks.Visible = false;
            graph.XAxis.Ticks.Visible = false;
            graph.XAxis.Grid.Visible = false;
            graph.XAxis.Title.Font.Size = 10;
            graph.XAxis.Labels.Font.Size = 9;
            graph.XAxis.Title.Text = "";
            graph.YAxis.Title.Font.Size = 12;
            graph.YAxis.Labels.Font.Size = 12;
            graph.YAxis.Title.Text = ResStr(1);
            graph.YAxis.Minimum = 0;
            graph.YAxis.AutomaticMaximum = true;
            // The left axis holds times and scales itself, with headroom above the tallest stack.
            graph.YAxis.MaximumOffset = 50;
            graph.Y2Axis.Title.Font.Size = 12;
            graph.Y2Axis.Labels.Font.Size = 12;
            graph.Y2Axis.Title.Text = ResStr(2);
            graph.Y2Axis.Minimum = 0;
            graph.Y2Axis.AutomaticMaximum = false;
            // The right axis is fixed at 0 to 100 because it carries the cumulative percentage
            // line.
            graph.Y2Axis.Maximum = 100;
            graph.Y2Axis.Visible = true;
            graph.Y2Axis.Grid.Visible = false;
            graph.Panning.Allow = Steema.TeeChart.ScrollModes.Vertical;
            graph.Panning.MouseButton = MouseButtons.Left;
            // Keeps the chart drawable before any series exist; DrawGraph clears it and adds it
            // back only if no series remain.
            graph.AddDummySeries();

            
            graph.Legend.Visible = true;
            graph.Legend.CustomPosition = true;
            graph.Legend.Left = 90;
            graph.Legend.Top = 20;
            graph.Legend.Transparency = 20;
            graph.Legend.Shadow.Width = 0;
            graph.Legend.Shadow.Height = 0;
            graph.Legend.Font.Size = 9;
            graph.Legend.Inverted = true;
            graph.Refresh();
            



            // The comparison must exist before Draw, which reads it along with Result and
            // CurrentPathIndex.
            Comparisons = new TimeStudyComparison(result, CurrentPathIndex);
            Result = result;
            Draw();

            NameCulumn.HeaderText = ResStr(8);
            MeasuredCulumn.HeaderText = ResStr(9);
            PlanCulumn.HeaderText = ResStr(10);
            btnClose.Text = ResStr(11);
            btnLoad.Text = ResStr(12);
            Text = ResStr(13);
            label2.Text = ResStr(16);


            this.ChangeFont();

        }

        private void AddTimeAggregateRow(string Name, double measured, double plan)
        {
            // Values are stored as two-decimal strings, so the grid shows formatted text rather
            // than numbers.
            int row = dgvTimeAggregate.Rows.Add();
            dgvTimeAggregate.Rows[row].Cells[NameCulumn.Name].Value = Name;
            dgvTimeAggregate.Rows[row].Cells[MeasuredCulumn.Name].Value = measured.ToString("N2");
            dgvTimeAggregate.Rows[row].Cells[PlanCulumn.Name].Value = plan.ToString("N2");
            dgvTimeAggregate.Rows[row].ReadOnly = true;
        }

        private void btnClose_Click(object sender, EventArgs e)
        {
            Close();
        }

        private void btnLoad_Click(object sender, EventArgs e)
        {
            // Returns with nothing done when no file is chosen.
            var path = Utils.SelectReadFile(this, @"xlsx", "", true);
            if (path.IsNullOrWhiteSpace())
            {
                return;
            }
            
            Skin.ExceptionMsg(() =>
            {
                Skin.Progress(ResStr(7), () =>
                {
                    // Runs inside the progress and exception wrappers; the redraw below sits
                    // outside them.
                    this.Comparisons.LoadPlan(path);
                });
                
            });

            this.Draw();

        }

        private void Draw()
        {
            lblCurrentPath.Text = ResStr(14).FormatStr(this.CurrentPathIndex + 1);

            DrawGraph();
            DrawDataGridView();
        }

        private void DrawCumulativeRatio()
        {
            // Adds up each tool's SumTime; a total near zero skips the line, which avoids dividing
            // by zero.
            double total = this.Comparisons.Measured.Sum(x => x.Value.SumTime);

            if(!total.Nearly0())
            {
                var line = new Steema.TeeChart.Styles.Line();
                double cumulativePercent = 0;
                foreach (var item in this.Comparisons.Measured)
                {
                    // Running share of the total, e.g. SumTimes 30, 50 and 20 give points 30, 80
                    // and 100, so the last point reaches 100 when the sum is non-zero.
                    cumulativePercent += (item.Value.SumTime / total) * 100;
                    // Points are added with y values only, one per tool, in the same order the
                    // bars are drawn.
                    line.Add(cumulativePercent);
                }

                line.CustomVertAxis = graph.Y2Axis;
                line.Color = Color.Gray;
                line.Pointer.Visible = true;
                line.Pointer.Style = Steema.TeeChart.Styles.PointerStyles.Rectangle;
                line.LinePen.Width = 3;
                line.ShowInLegend = false;
                line.Title = ResStr(6);
                graph.Series.Add(line);
            }
        }

        private void DrawDataGridView()
        {
            // Rows are rebuilt from scratch on every Draw, so repeated calls from the constructor,
            // Load and the load button never duplicate rows.
            dgvTimeAggregate.Rows.Clear();

            AddTimeAggregateRow(ResStr(5), this.Comparisons.SumMeasured(), this.Comparisons.SumPlan());
            // Blank read-only row separating the totals line from the per-tool rows.
            int index = dgvTimeAggregate.Rows.Add();
            dgvTimeAggregate.Rows[index].ReadOnly = true;
            
            foreach (var item in this.Comparisons.Measured)
            {
                foreach (var aggregateType in TimeAggregateTypeMixIn.GetAll())
                {
                    // Yields one row for each pair of tool and aggregate type; for a tool with no
                    // loaded plan, the value depends on what PlanOf returns.
                    AddTimeAggregateRow(ToolBase.NoToStr(item.Key, this.Result.Tools.ToolIsH) + "　" + aggregateType.Name(), item.Value.Times[aggregateType], this.Comparisons.PlanOf(item.Key).Times[aggregateType]);
                }
            }
        }

        private void DrawGraph()
        {

            List<double> xList = new List<double>();
            List<double> xList2 = new List<double>();
            List<string> label = new List<string>();
            double count = 0;
            var tp = Result.Mc.GetMtType();
            foreach (var item in this.Comparisons.Measured)
            {
                // For each tool the measured bar sits at count and the plan bar at count+0.4; with
                // three tools xList is 0, 0.4, 1, 1.4, 2, 2.4 and xList2 is 0.2, 1.2, 2.2.
                xList.Add(count);
                xList2.Add(count + 0.2);
                xList.Add(count + IntervalMeasuredToLocal);
                
                var tool = this.Result.Tools.GetPathTools(this.CurrentPathIndex).Find(item.Key);
                var str = (tp.IsMachining() ? ResStr(15).FormatStr(tool.Dia) : "") + "{0}:{1}".FormatStr(ToolBase.NoToStr(item.Key, tool.IsH),tool.Name);
                // The label sits on the hidden middle point, so the tool name is centred under its
                // pair of bars.
                label.Add("{0}\n{1} {2}".FormatStr(str, ResStr(3), ResStr(4)));
                count++;
            }
            
            graph.Series.Clear();


            foreach (var aggregateType in TimeAggregateTypeMixIn.GetAll())
            {
                // y1 alternates measured and plan values to match xList; y2 holds zeros so the
                // labelled series adds no height.
                var y1 = new List<double>();
                var y2 = new List<double>();
                foreach (var item in this.Comparisons.Measured)
                {
                    y1.Add(item.Value.Times[aggregateType]);
                    y1.Add(this.Comparisons.PlanOf(item.Key).Times[aggregateType]);
                    y2.Add(0);
                }

                var s1 = graph.AddBarSeries(xList, y1, new List<string>(), aggregateType.GraphColor());
                s1.Color = Color.FromArgb(192, aggregateType.GraphColor());
                s1.Title = aggregateType.Name();
                s1.CustomBarWidth = 0;
                s1.BarWidthPercent = 60;
                s1.ShowInLegend = true;
                s1.Tag = aggregateType;
                // Stacking across the aggregate-type loop puts every type's bar for a tool on top
                // of the previous ones at the same x.
                s1.MultiBar = Steema.TeeChart.Styles.MultiBars.Stacked;

                var s2 = graph.AddBarSeries(xList2, y2, label, aggregateType.GraphColor());
            }

            // When both totals are near zero, the automatic scale has nothing to fit, so the axis
            // is pinned to 0 to 1.
            if (this.Comparisons.SumMeasured().Nearly0() && this.Comparisons.SumPlan().Nearly0())
            {
                graph.YAxis.AutomaticMaximum = false;
                graph.YAxis.Maximum = 1;
            }
            else
            {
                graph.YAxis.AutomaticMaximum = true;
            }

            DrawCumulativeRatio();
            // Starts with a window about four tools wide; the limit is widened to the tool count
            // so panning can reach every tool.
            graph.XAxis.Minimum = -0.5;
            graph.XAxis.Maximum = 4;
            graph.XAxis.SetLimitMin(graph.XAxis.Minimum);
            graph.XAxis.SetLimitMax(Math.Max(this.Comparisons.Measured.Count(), graph.XAxis.Maximum));
            if (graph.Series.Count == 0)
            {
                graph.AddDummySeries();
            }
            
            graph.Refresh();
        }

        /// <summary>
        /// Looks up localized text under this form's key by number.
        /// </summary>
        private static string ResStr(int no)
        {
            return Program.ResStr.Get("TimeStudyComparisonForm", no);
        }

        private void TimeStudyComparisonForm_Load(object sender, EventArgs e)
        {
            // Draws again once the form is loaded, after the constructor has already drawn once.
            Draw();
        }

        /// <summary>
        /// Fixed name for this form, reported through IUserOperationInfo.
        /// </summary>
        public string OperationFormName { get { return @"||設計書比較||"; } }
    }
}
