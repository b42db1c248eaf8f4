/*
 * Shows load-equalization results by condition: SetResults fills cboCondition with one entry per
 * result key in ascending order, and changing the selection refills the program and trend-type
 * combos, redraws, and raises ConfigNoChange. DrawPrg lists the programs before and after
 * equalization side by side, and DrawGraph plots the raw and equalized trends against time in
 * minutes. Both draw methods return early while ResultChanged is set or no results exist.
 * Condition index 0 lets the user pick one program and one trend type; higher indices show all
 * programs and the condition's own target load.
 */
using System.Collections.Generic;
using System;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using Ralvero.Common;
using Ralvero.Common.Data;
using Ralvero.Common.UI;
using Ralvero.VALVARIO.KMLib;
using Ralvero.VALVARIO.KMLib.Controls;
using Ralvero.VALVARIO.KMLib.Work;
using Ralvero.VALVARIO.KMV.LoadEqualizeFuncs;
using Steema.TeeChart.Styles;

namespace Ralvero.VALVARIO.KMV.Controls
{
    public partial class LoadEqualizeResultCtrl : UserControl
    {
        public LoadEqualizeConfig Config { get; set; }
        /// <summary>
        /// Null when SetResults got null or an empty dictionary; sorted by key so combo indices
        /// follow key order.
        /// </summary>
        private SortedDictionary<int, LoadEqualizeResult> _results;
        /// <summary>
        /// Trend samples keyed by time in milliseconds, refilled on each DrawGraph; AftTrends holds
        /// the equalized trend and BefTrends the raw one.
        /// </summary>
        private Dictionary<double, double> AftTrends { get; set; }
        private Dictionary<double, double> BefTrends { get; set; }

        public int CurrentNo
        {
            get
            {
                if (_results == null) return -1;
                return cboCondition.SelectedIndex;
            }
        }
        public LoadEqualizeResult CurrentResult
        {
            get
            {
                if (_results == null) return null;
                return ComboBoxMixIn.SelectedItem<LoadEqualizeResult>(cboCondition);
            }
        }
        /// <summary>
        /// Set while SetResults repopulates cboCondition, so that selection-change redraws skip the
        /// half-built state.
        /// </summary>
        private bool ResultChanged { get; set; }

        public Dictionary<int, LoadEqualizeResult> Results
        {
            // Returns a new dictionary on each call, never null, so callers cannot change _results
            // through it.
            get { return _results == null ? new Dictionary<int, LoadEqualizeResult>() : _results.ToDictionary(); }
        }

        private CutResultTrendInfo CurrentLoad
        {
            get
            {
                // Index 0 takes the trend type chosen in cboTrendType; any other index uses the
                // selected result's target load.
                if (cboCondition.SelectedIndex == 0)
                {
                    return ComboBoxMixIn.SelectedItem<CutResultTrendInfo>(cboTrendType);
                }
                else
                {
                    return CurrentResult.Config.TargetLoad;
                }
            }
        }

        public PathResult CurrentPathResult { get; set; }

        public void SetResults(Dictionary<int, LoadEqualizeResult> value, int selectedCondition = 0)
        {
            ResultChanged = true;
            cboCondition.Items.Clear();
            // Copying into a SortedDictionary orders the combo entries by key.
            _results = value == null || value.Count == 0 ? null : new SortedDictionary<int, LoadEqualizeResult>(value);
            cboCondition.Enabled = _results != null;
            if (_results == null) return;
            foreach (var no in _results.Keys)
            {
                // Positive keys get the numbered condition text; zero and negative keys get the
                // fixed text.
                var condition = no > 0 ? ResStr(13).FormatStr(no) : ResStr(14);
                cboCondition.Items.Add(condition, _results[no]);
            }

            // Clamps the requested index into range, e.g. 5 with 3 items gives 2, and -1 gives 0.
            cboCondition.SelectedIndex = selectedCondition.ToBetween(0, cboCondition.Items.Count - 1);
            ResultChanged = false;
        }

        public event EventHandler<LoadEqualizeConditionNoEventArgs> ConfigNoChange = (a, b) => { };

        public LoadEqualizeResultCtrl()
        {
            InitializeComponent();
            if (Program.IsDesignMode) return;
            Gui.Init(this);
            // Starts empty rather than null, so CurrentNo returns the combo's index (-1 with no
            // items) instead of the null sentinel.
            _results = new SortedDictionary<int, LoadEqualizeResult>();
            labelEx2.Text = ResStr(8);
            labelEx4.Text = ResStr(9);
            labelEx1.Text = ResStr(10);
            labelEx3.Text = ResStr(11);
            capPgNo.Text = ResStr(12);
        }

        /// <summary>
        /// Resets the cut-time labels and caption and reapplies the graph layout; it does not clear
        /// _results.
        /// </summary>
        public void Init()
        {
            lblACutTime.Text = "0";
            lblBCutTime.Text = "0";
            capPgNo.Text = ResStr(1);
            GraphInit();
        }

        private void GraphInit()
        {
            // A dummy series is added only when the chart has none.
            if (graph.Series.Count == 0) graph.AddDummySeries();
            graph.XAxis.Title.Visible = true;
            graph.XAxis.Title.Text = ResStr(2);
            graph.XAxis.Minimum = 0;
            graph.XAxis.Maximum = 100;
            graph.XAxis.AutomaticMinimum = false;
            graph.XAxis.SetLimitMin(0);
            graph.XAxis.Title.Font.SizeFloat = 11f * ControlMixIn.ForcedFontSizeRate;
            graph.XAxis.Labels.Font.SizeFloat = 11f * ControlMixIn.ForcedFontSizeRate;


            graph.YAxis.Title.Text = ResStr(3);
            graph.YAxis.Title.Font.SizeFloat = 11f * ControlMixIn.ForcedFontSizeRate;
            graph.YAxis.Labels.Font.SizeFloat = 11f * ControlMixIn.ForcedFontSizeRate;
            graph.YAxis.Minimum = 0;
            graph.YAxis.Maximum = 100;
            graph.YAxis.AutomaticMinimum = false;
            graph.Zoom.SetParam();
            graph.Panel.MarginBottom = 0;
            graph.YAxis.SetLimitMin(0);
            graph.Y2Axis.SetLimitMin(0);
            graph.Y2Axis.AutomaticMinimum = false;
            graph.Panel.MarginBottom = 10;
            graph.Panel.MarginRight = 10;
            graph.Legend.Visible = true;
            graph.Legend.CustomPosition = true;
            graph.Legend.Left = 90;
            graph.Legend.Top = 20;
            graph.Legend.CheckBoxes = true;
            graph.Legend.FontSeriesColor = true;
            graph.Legend.Font.Bold = true;
            graph.Legend.TextAlign = StringAlignment.Center;
            graph.Legend.Font.SizeFloat = 9f * ControlMixIn.ForcedFontSizeRate;
            graph.Refresh();
        }

        public void Draw()
        {
            // With no selected result the error goes through Program.ThrowException before
            // anything is drawn.
            if (CurrentResult == null) Program.ThrowException(ResStr(4));
            DrawPrg();
            DrawGraph();
        }

        private void DrawPrg()
        {
            if (CurrentNo == -1 || ResultChanged) return;
            List<string> pgNoAry;
            // Condition 0 shows only the program chosen in cboPrgNo; other conditions concatenate
            // every program of the result.
            if (CurrentNo <= 0)
            {
                pgNoAry = new List<string> { cboPrgNo.SelectedItem<string>() };
            }
            else
            {
                pgNoAry = CurrentResult.Prg.Keys.ToList();
            }
            capPgNo.Text = ResStr(5).FormatStr(pgNoAry.Select(x => x).ToList().JoinStr(","));
            var tempAft = new List<string>();
            var tempBpg = new List<string>();
            foreach (var pgNo in pgNoAry)
            {
                // A blank row separates consecutive programs in both columns so that their lines
                // stay aligned.
                if (tempAft.Count != 0) tempAft.Add("");
                tempAft.AddRange(CurrentResult.Prg[pgNo].Aft);
                if (tempBpg.Count != 0) tempBpg.Add("");
                tempBpg.AddRange(CurrentResult.Prg[pgNo].GetBeforePgForComparison());
            }

            // Rows are sized from the after lines, and the before list is read at the same
            // indices.
            dgvPg.RowCount = tempAft.Count;

            for (var i = 0; i < dgvPg.RowCount; i++)
            {
                dgvPg[clmApg, i].Value = tempAft[i];
                dgvPg[clmBpg, i].Value = tempBpg[i];
                var backColor = Gui.DarkMode ? Color.Green : Color.LightGreen;
                // Rows whose text is unchanged are left uncoloured, e.g. after ["A","B"] and
                // before ["A","C"] colour only row 1.
                if (tempAft[i].Equals(tempBpg[i])) backColor = Color.Empty;
                dgvPg[clmBpg, i].Style.SetBackColors(backColor);
                dgvPg[clmApg, i].Style.SetBackColors(backColor);
            }
        }

        private double MsecToMin(double msec)
        {
            // For example, 90000 ms gives 1.5 minutes.
            return TimeSpan.FromMilliseconds(msec).TotalMinutes;
        }

        private void DrawGraph()
        {
            if (CurrentNo == -1 || ResultChanged) return;
            // All trend retrieval and plotting runs inside the progress callback.
            Skin.Progress(ResStr(15), () =>
            {
                AftTrends = CurrentResult.GetAftTrends(CurrentLoad, CurrentPathResult);
                BefTrends = CurrentResult.GetRawTrends(CurrentLoad, CurrentPathResult);
                graph.Zoom.Undo();
                graph.YAxis.Title.Text = CurrentLoad.NameWithUnit;
                // The cut time is the last trend key in minutes, rounded to five places, e.g.
                // 754321 ms gives 12.57202; an empty trend makes Last() throw.
                var afAftTime = (float)System.Math.Round(AftTrends.Keys.Select(MsecToMin).Last(), 5);
                var afBefTime = (float)System.Math.Round(BefTrends.Keys.Select(MsecToMin).Last(), 5);
                lblACutTime.Text = afAftTime.ToString();
                lblBCutTime.Text = afBefTime.ToString();
                graph.Series.Clear();
                // In dark mode the colour is blended halfway toward white; otherwise the blend
                // weight is 0.
                var clr = Color.Green.Blend(Color.White, Gui.DarkMode ? 0.5 : 0);
                var sEntA = graph.AddLineSeries(BefTrends.Keys.Select(MsecToMin).ToList(), BefTrends.Values.ToList(), clr);
                clr = Color.Blue.Blend(Color.White, Gui.DarkMode ? 0.5 : 0);
                var sA = graph.AddLineSeries(AftTrends.Select(x => MsecToMin(x.Key)).ToList(), KeyValuePairMixIn.Values(AftTrends).ToList(), clr);

                sEntA.ShowInLegend = true;
                sEntA.Title = ResStr(6);
                sA.ShowInLegend = true;
                sA.Title = ResStr(7);
                graph.XAxis.Automatic = true;
                graph.YAxis.AdjustMax(0.1);
            });
        }
        private static string ResStr(int no)
        {
            // Looks strings up by this class's name and the given number.
            return Program.ResStr.Get(nameof(LoadEqualizeResultCtrl), no);
        }

        private void cboCondition_SelectedIndexChanged(object sender, EventArgs e)
        {
            // Only condition 0 lets the user choose a program; other conditions get one fixed
            // entry, and no selection gets a single blank entry.
            cboPrgNo.Enabled = CurrentNo == 0;
            if (CurrentNo == 0)
            {
                cboPrgNo.Items.Set(CurrentResult.Prg.Keys.ToList());
            }
            else if (CurrentNo > 0)
            {
                cboPrgNo.Items.Set(new List<string> { ResStr(16).FormatStr(CurrentNo) });
            }
            else
            {
                cboPrgNo.Items.Set(new List<string> { "" });
            }

            cboTrendType.Enabled = cboCondition.SelectedIndex == 0;
            // Condition 0 offers every cut-force trend type of the result keyed 0; other
            // conditions offer only their own target load.
            cboTrendType.Items.Set(x => x.Name, cboCondition.SelectedIndex == 0 ? Results[0].CutForce.Keys.ToList() : new List<CutResultTrendInfo> { CurrentLoad });
            // Setting these indices can also fire their handlers, which draw again; the explicit
            // DrawGraph and DrawPrg calls follow.
            cboTrendType.SelectedIndex = 0;
            cboPrgNo.SelectedIndex = 0;
            DrawGraph();
            DrawPrg();
            // The config number is the combo index minus 1, so index 1 maps to config 0 and index
            // 0 maps to -1.
            OnConfigNoChange(new LoadEqualizeConditionNoEventArgs
            {
                ConfigNo = cboCondition.SelectedIndex - 1
            });
        }
        public void SelectConfigNo(int configNo)
        {
            // The inverse of the mapping in cboCondition_SelectedIndexChanged, e.g. config 2
            // selects index 3, which needs more than 3 items.
            var no = configNo + 1;
            //演算結果の先頭は、0回転目の演算結果なので、要素数がcofigNo以下の場合は何もしない
            //また、0回転目を選択している場合も、何もしない
            if (cboCondition.SelectedIndex <= 0) return;
            if (cboCondition.Items.Count <= no) return;
            cboCondition.SelectedIndex = no;
        }

        private void cboPrgNo_SelectedIndexChanged(object sender, EventArgs e)
        {
            DrawPrg();
        }

        private void cboTrendType_SelectedIndexChanged(object sender, EventArgs e)
        {
            DrawGraph();
        }

        protected virtual void OnConfigNoChange(LoadEqualizeConditionNoEventArgs e)
        {
            // The event starts with an empty handler, so it is never null here.
            ConfigNoChange(this, e);
        }
    }
}
