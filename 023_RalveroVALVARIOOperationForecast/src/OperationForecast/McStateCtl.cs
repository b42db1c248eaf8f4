/*
 * Shows one machine's status row: a state-colored band with a row number, a machine image and
 * name, three minute counters, a pause reason, process text, a manual button and a schedule chart.
 * Draw rebuilds all of these from the bound McState, and it runs from the constructor and on every
 * DataContext assignment. Set IsHeaderCtrl before calling Init, because Init reads it once to
 * choose between header captions and value controls. Init also stores the sequence that the chart
 * and the manual button use later. The IMcStateCtrlMixIn helpers, which receive this control,
 * decide visibility and text.
 */
using Ralvero.Common.Data;
using Ralvero.Common.UI;
using Ralvero.VALVARIO.KMLib.Controls;
using Ralvero.VALVARIO.KMLib.OperationForecasts;
using Ralvero.VALVARIO.OperationForecastPlugin.Schedules;
using System;
using System.Collections.Generic;
using System.Windows.Forms;
using static Ralvero.VALVARIO.OperationForecastPlugin.ViewerPlugin;

namespace Ralvero.VALVARIO.OperationForecastPlugin.OperationForecast
{
    public partial class McStateCtl : UserControl, IMcStateCtrl
    {
        private McState _mcState;
        private OperationForecastSeq _seq;
        /// <summary>
        /// Fixed heights applied by SetChartVisible; they replace the 140-pixel size set in the
        /// designer.
        /// </summary>
        private int NoneChartHeight => 90;
        private int WithChartHeight => 155;

        public McStateCtl()
        {
            InitializeComponent();

            lblNextProcessingTime_suf.Text = ResStr(1);
            lblTimeToNextStop_suf.Text = ResStr(3);
            lblProcessInfoHeader.Text = ResStr(9);
            lblProcessTimeHeader.Text = ResStr(10);
            lbWorkingTime_suf.Text = ResStr(11);
            lblWorkingTimeHeader.Text = ResStr(12);
            lblPauseReasonHeader.Text = ResStr(13);
            lblPauseTimeHeader.Text = ResStr(14);
            lblMcHeader.Text = ResStr(15);

            this.SetDoubleBuffered(true, true);

            // At this point _mcState and _seq are still null, so the fallbacks in Draw set the
            // initial look: a gray band and an empty name.
            Draw();
        }

        public UserControl Self => this;

        public bool IsHeaderCtrl { get; set; } = false;

        PanelEx IMcStateCtrl.McStateColorPanel => pnlMcStateColor;
        PanelEx IMcStateCtrl.MainPanel => pnlMain;
        public int OrderNo { get; set; }

        public void SetChartVisible(bool visible)
        {
            ctrlChart.Visible = visible;

            Height = visible ? WithChartHeight : NoneChartHeight;
        }

        public McState DataContext
        {
            get => _mcState;
            set => SetProperty(out _mcState, value);
        }

        /// <summary>
        /// Each read builds a new list. Only Init uses it, to toggle visibility in bulk.
        /// </summary>
        private List<Control> HeaderCtrls => new List<Control>() { lblMcHeader, lblPauseTimeHeader, lblPauseReasonHeader, lblWorkingTimeHeader, lblProcessTimeHeader, lblProcessInfoHeader };

        private List<Control> ValueCtrls => new List<Control>() { lblMcName, pnlRed, pnlPauseReason, pnlWorkingTime, pnlGreen, lblProcessInfo, ctrlChart };


        public void Init(OperationForecastSeq seq)
        {
            _seq = seq;

            // The two groups get opposite visibility: a header row shows only captions, and a
            // value row shows only values and the chart.
            HeaderCtrls.ForEach(x => x.Visible = IsHeaderCtrl);
            ValueCtrls.ForEach(x => x.Visible = !IsHeaderCtrl);

            if (IsHeaderCtrl)
            {
                picImg.BackColor = System.Drawing.Color.Transparent;

                pnlMcStateColor.BackColor =
                    pnlMcStateColor.FillColor = pnlMcStateColor.FillColor2 = System.Drawing.Color.Transparent;

                this.BackColor = System.Drawing.Color.Transparent;

                pnlMain.FillColor =
                    pnlMain.FillColor2 = System.Drawing.Color.Transparent;

                lblOrderNo.Visible = false;

                lm1.Visible = false;
            }

            // Runs after the transparency overrides above and receives the same header flag.
            IMcStateCtrlMixIn.SetPanelExBorder(this, IsHeaderCtrl);

            ctrlChart.Init();
        }

        public void SetVisible(bool visible)
        {
            this.Visible = visible;
        }

        private void Draw()
        {
            // The chained assignment gives all three fill stops the same color, so the band
            // renders as one solid color. It falls back to gray when no state is bound.
            pnlMcStateColor.FillColor =
            pnlMcStateColor.FillColor2 =
            pnlMcStateColor.FillColor3 = _mcState?.McStateColor ?? System.Drawing.Color.Gray;
            pnlMcStateColor.BorderColor = pnlMcStateColor.FillColor;

            picImg.Image = _mcState?.McImage;

            lblMcName.Text = _mcState?.MachineInfo?.Name ?? "";

            // The manual button shows only when both helper checks pass for the current state.
            lm1.Visible = IMcStateCtrlMixIn.IsMcRunning(this) && IMcStateCtrlMixIn.ManualEnabled(this);

            // Minutes come from TimeSpan.TotalMinutes. They are null when no state is bound, and
            // the null is passed on to the helper. Only this counter is given the pause flag.
            UpdateValueLbl(
                lblTimeToNextStop,
                lblTimeToNextStop_suf,  
                _mcState?.TimeToNextStop.TotalMinutes,
                IMcStateCtrlMixIn.ValueVisible(this),
                isPause: IMcStateCtrlMixIn.IsPause(this),
                processEnd: false);




            UpdateValueLbl(
                lblNextProcessingTime, 
                lblNextProcessingTime_suf,
                _mcState?.NextProcessingTime.TotalMinutes,
                IMcStateCtrlMixIn.ValueVisible(this),
                isPause: false,
                processEnd: IMcStateCtrlMixIn.HasNoNextProcess(this));




            UpdateValueLbl(
               lbWorkingTime,
               lbWorkingTime_suf,
               _mcState?.CurrentOrNextStoppingTime.TotalMinutes,
               IMcStateCtrlMixIn.ValueVisible(this),
               isPause: false,
               processEnd: IMcStateCtrlMixIn.NextStopIsEnd(this));


            // OrderNo is zero-based but shown one-based, so OrderNo 0 displays "1". The text color
            // is derived from the band's fill color.
            lblOrderNo.Text = (OrderNo + 1).ToString();
            lblOrderNo.ForeColor = pnlMcStateColor.FillColor.BackToFore();

            string pauseReason =
                IMcStateCtrlMixIn.CreatePauseReasonStr(
                    this,
                    IMcStateCtrlMixIn.ValueVisible(this),
                    IMcStateCtrlMixIn.NextStopIsEnd(this),
                    processEnd: false);

            lblPauseReason.Text = pauseReason;

            lblProcessInfo.Visible = IMcStateCtrlMixIn.IsMcRunning(this);

            lblProcessInfo.Text = _mcState?.ProcessInfo ?? "";




            // With no MachineInfo, the chart receives a default McIdInfo. Otherwise SystemNo is
            // fixed at 0.
            McIdInfo mcid = new McIdInfo();

            if (_mcState?.MachineInfo != null)
            {
                mcid.McId = _mcState.MachineInfo.McId;
                mcid.SystemNo = 0;
                mcid.Name = _mcState.MachineInfo.Name;
            }

            ctrlChart.Draw(_seq, mcid);
        }

        public void UpdateValueLbl(Label timeLbl, Label minStrLbl, double? minValue, bool valueVisible, bool isPause, bool processEnd)
        {
            // Both labels are made visible first, because an earlier call may have hidden either
            // one. Each callback below then hides only the label it does not use.
            timeLbl.Visible = true;
            minStrLbl.Visible = true;

            IMcStateCtrlMixIn.UpdateValueLbl(
                this,
                minValue,
                valueVisible,
                isPause,
                processEnd,
                (str) =>
                {
                    // Number-only result: the text goes into the large label and the suffix label
                    // is hidden.
                    timeLbl.Text = str;

                    minStrLbl.Visible = false;
                },
                (str) =>
                {
                    // Text-only result: the text goes into the suffix label and the number label
                    // is hidden.
                    minStrLbl.Text = str;

                    timeLbl.Visible = false;
                },
                (str) =>
                {
                    minStrLbl.Text = str;

                    timeLbl.Visible = false;
                },
                (timeStr, minStr) =>
                {
                    timeLbl.Text = timeStr;
                    minStrLbl.Text = minStr;                    
                });
        }


        private void SetProperty<T>(out T field, T value)
        {
            // There is no equality check, so assigning the same McState again still triggers a
            // full redraw, including the chart.
            field = value;
            Draw();
        }

        private static string ResStr(int no) => ViewerPlugin.ResStr.Get(nameof(McStateCtl), no);

        private void imgManual_Click(object sender, EventArgs e)
        {
            // Needs Init to have supplied _seq and DataContext to hold a state before any click,
            // because this line dereferences both.
            _seq.OpenManualAsync(_mcState.ManualInfo);
        }
    }
}
