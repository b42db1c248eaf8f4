/*
 * Shows the threshold settings of the item being edited in a grid, lets the user switch threshold
 * checks on or off and enter thresholds, and can plot a loaded cut result with the threshold lines
 * drawn over it. The editor component links grid and data: its ConfigToCtl handler fills rows from
 * Seq.ThresholdSettingConfigs, CtlToConfig writes them back, and AfterUpdate redraws. Load builds
 * the configs before the first editor update. GoForward ends the edit only after Seq.Validate
 * passes.
 */
using System;
using System.Windows.Forms;
using Ralvero.Common.Data;
using Ralvero.Common.UI;
using Ralvero.VALVARIO.HighSpeedSamplingPlugin.Edit;
using Ralvero.VALVARIO.KMLib.Controls;
using Ralvero.VALVARIO.KMLib.CutResults;
using Ralvero.VALVARIO.KMLib.HighSamplings;
using Ralvero.VALVARIO.ViewerPluginBase;
using GalleVio.SqlServerModel;
using static Ralvero.VALVARIO.HighSpeedSamplingPlugin.ViewerPlugin;

namespace Ralvero.VALVARIO.HighSpeedSamplingPlugin
{
    internal partial class ThresholdSettingPage : KmNavigationPage
    {
        /// <summary>
        /// Edit session whose EditItem, ThresholdSettingSeq and LoggerConfig back every read and
        /// write on this page.
        /// </summary>
        readonly Edit.EditSeq _editSeq;
        readonly bool _isFirstPage;
        HighSpeedSamplingDetail EditItem => _editSeq.EditItem;
        ThresholdSettingSeq Seq => _editSeq.ThresholdSettingSeq;


        public EditType EditType => EditType.ThresholdSetting;
        /// <summary>
        /// Next is never offered; the page finishes through btnEnd, which calls GoForward.
        /// </summary>
        public override bool CanUsePrevButton => _isFirstPage.Not();
        public override bool CanUseNextButton => false;

        /// <summary>
        /// Given to the selection dialog and replaced by its CurrentConfig after OK, so reopening
        /// the dialog starts from the last choice.
        /// </summary>
        SelectSamplingConfig SelectSamplingConfig { get; set; } = new SelectSamplingConfig();

        public ThresholdSettingPage(Edit.EditSeq editSeq, bool isFirstPage = false)
        {
            InitializeComponent();

            // In the designer the constructor returns before resource texts and the edit session
            // are set.
            if (Program.IsDesignMode)
            {
                return;
            }

            Gui.Init(this);
            btnDataSelect.Text = ResStr(5);
            btnEnd.Text = ResStr(6);
            clmGraphVisible.HeaderText = ResStr(7);
            clmAxis.HeaderText = ResStr(8);
            clmDataName.HeaderText = ResStr(9);
            clmThreashEnabled.HeaderText = ResStr(10);
            clmThreshold.HeaderText = ResStr(11);

            Visible = false;

            _editSeq = editSeq;
            _isFirstPage = isFirstPage;

            pnlMain.BackColor = Gui.BackColor;
        }

        private void ThresholdSettingPage_Load(object sender, EventArgs e)
        {
            // Configs are built before the editor update, whose ConfigToCtl handler reads them to
            // size the grid.
            Seq.InitConfigs();
            editor.Update(false);
        }
        private void ThresholdSettingPage_VisibleChanged(object sender, System.EventArgs e)
        {
            if (Visible)
            {
                Draw();
            }
        }

        public override void GoForward()
        {
            // Pushes pending grid edits through the editor before validation, so Validate checks
            // the values on screen.
            editor.Update();

            // When Validate returns false, the page stays open and EndEdit is not called.
            if (Skin.Progress(ResStr(1), (SkinProgressArgs _) =>
            {
                return Seq.Validate();
            }).Not())
            {
                return;
            }

            _editSeq.EndEdit();
        }

        protected override void DrawInner()
        {
            var macroNo = "";
            if (_editSeq.LoggerConfig.Mc.AiAlarmMacroWriteEnabled)
            {
                macroNo = _editSeq.LoggerConfig.Mc.AiAlarmMacroNo.ToString();
            }
            else
            {
                macroNo = ResStr(2);
            }
            lblMacroTarget.Text = ResStr(3).FormatStr(macroNo);
            lblMacroTarget.ForeColor = _editSeq.LoggerConfig.Mc.AiAlarmMacroWriteEnabled ? Gui.TextColor : System.Drawing.Color.Yellow;
            // When AI alarm macro writing is off, the label is hidden even though its text and
            // color are set.
            lblMacroTarget.Visible = _editSeq.LoggerConfig.Mc.AiAlarmMacroWriteEnabled;
            // The graph stays hidden until a cut result has been loaded through btnDataSelect.
            highSamplingGraph.Visible = CurrentResultSeq != null;
            if (_editSeq.EditItem.MeasDevice == HighSamplingMeasDevice.TagServer)
            {
                clmAxis.HeaderText = "ChNo.";
            }
            if (CurrentResultSeq != null)
            {
                // A full replot happens once after new data is loaded. Later draws only refresh
                // and redraw threshold lines, so edited thresholds appear without replotting.
                if (GraphDrawFlag)
                {
                    DrawGraph();
                    GraphDrawFlag = false;
                }
                else
                {
                    highSamplingGraph.RefreshGraph();
                    highSamplingGraph.DrawHighSamplingThreshold(EditItem);
                }
            }

        }

        private void DrawGraph()
        {
            highSamplingGraph.DrawGraph();
            highSamplingGraph.DrawHighSamplingThreshold(EditItem);
        }

        private void ConfigToCtl()
        {
            // One row per config. Each row's Tag holds its config object, which CtlToConfig reads
            // back, so rows and configs stay paired by index.
            dgv.RowCount = Seq.ThresholdSettingConfigs.Count;
            var deviceType = _editSeq.EditItem.MeasDevice;
            for (int i = 0; i < Seq.ThresholdSettingConfigs.Count; i++)
            {
                var config = Seq.ThresholdSettingConfigs[i];
                var row = dgv.Rows[i];

                row.Cells[clmGraphVisible.Index].Value = config.GraphVisible;
                row.Cells[clmAxis.Index].Value = config.AxisDetail.DisplayName(deviceType);
                row.Cells[clmDataName.Index].Value = config.AxisDetail.DisplayDataName(deviceType);
                row.Cells[clmThreashEnabled.Index].Value = config.AxisDetail.IsEnabledThreshold;
                // The range is applied to each threshold cell before its value is assigned.
                row.Cells[clmThreshold.Index].AsNumeric().SetRange(HighSpeedSamplingDetail.ThresholdRange);
                row.Cells[clmThreshold.Index].AsNumeric().Value = config.AxisDetail.Threshold;
                row.Tag = config;
            }

            dgv.ResizeAutoHeight();

            Draw();
        }

        private void CtlToConfig()
        {
            for (int i = 0; i < dgv.RowCount; i++)
            {
                var config = dgv.Rows[i].TagOrDefault<ThresholdSettingConfig>();
                // Empty cells read as false or 0. The hidden graph-visible column is still copied
                // back to the config.
                config.GraphVisible = dgv.Rows[i].Cells[clmGraphVisible.Index].GetValue<bool>(false);
                config.AxisDetail.IsEnabledThreshold = dgv.Rows[i].Cells[clmThreashEnabled.Index].GetValue<bool>(false);
                config.AxisDetail.Threshold = dgv.Rows[i].Cells[clmThreshold.Index].GetValue<double>(0);
            }
        }

        private void editor_ConfigToCtl(object sender, EventArgs e)
        {
            ConfigToCtl();
        }

        private void editor_CtlToConfig(object sender, EventArgs e)
        {
            CtlToConfig();
        }

        private void editor_AfterUpdate(object sender, EventArgs e)
        {
            Draw();
        }

        private void dgv_CellValidated(object sender, DataGridViewCellEventArgs e)
        {
            // Each validated cell edit runs an editor update, keeping configs and threshold lines
            // current per edit.
            editor.Update();
        }

        private void btnEnd_Click(object sender, EventArgs e)
        {
            GoForward();
        }

        private void btnDataSelect_Click(object sender, EventArgs e)
        {
            var frm = new SelectSamplingMeasInfoForm();

            frm.Init(SelectSamplingConfig, _editSeq.EditItemMcInfo, _editSeq.EditItem);
            // On cancel, the previous selection and loaded result are kept.
            if (frm.ShowDialogAndDispose().IsNotOk())
            {
                return;
            }

            Skin.Progress(ResStr(4), () =>
            {
                SelectSamplingConfig = frm.CurrentConfig;

                ReadCutResult();

                // The flag must be set before Draw, so DrawInner does a full DrawGraph for the new
                // result and then clears it.
                GraphDrawFlag = true;

                Draw();
            });
        }

        bool GraphDrawFlag { get; set; }

        private void ReadCutResult()
        {

            CurrentResultSeq = _editSeq.ReadCutResult(SelectSamplingConfig.SelectedMeasInfo);
            // The graph is initialized with the newly read result before any drawing uses it.
            highSamplingGraph.Init(CurrentResultSeq);

        }

        CutResultSeq CurrentResultSeq { get; set; }


        /// <summary>
        /// Resource texts are looked up by this class's name and a number.
        /// </summary>
        static string ResStr(int no) => ViewerPlugin.ResStr.Get(nameof(ThresholdSettingPage), no);
    }
}
