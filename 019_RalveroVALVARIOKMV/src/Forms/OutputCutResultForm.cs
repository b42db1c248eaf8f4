/*
 * Dialog that collects export settings for one path of a cut result and writes the result through
 * CutResultExcel.Write. The settings are the save path, the output interval, the macro sheet
 * switch and the high-sampling switch. The constructor binds each control to a CutResultOutputArgs
 * property through EditorFlow. The editor's ConfigToCtl, CtlToConfig and Validate events then move
 * values between Args and the controls, and ctl_Change requests an update after any control edit.
 * Load seeds Args.SavePath before the first update.
 */
using Ralvero.Common.Data;
using Ralvero.Common.UI;
using Ralvero.VALVARIO.KMLib;
using Ralvero.VALVARIO.KMLib.Controls;
using Ralvero.VALVARIO.KMLib.Forms;
using Ralvero.VALVARIO.KMLib.Work;
using Ralvero.VALVARIO.KMV.CutResults;
using GalleVio;
using System;
using System.IO;
using System.Windows.Forms;

namespace Ralvero.VALVARIO.KMV.Forms
{
    public partial class OutputCutResultForm : KmDialogBase, IUserOperationInfo
    {
        private EditorFlow<OutputCutResultForm> Flow { get; }
        private ICutResult Result { get; }
        private bool FftModeEnabled { get; }
        private int PathIndex { get; }

        public OutputCutResultForm(ICutResult result, bool fftEnabled = false, int pathIndex = 0)
        {
            InitializeComponent();

            // In the designer this returns before localization and before Flow is built.
            if (Program.IsDesignMode) { return; }

            this.ChangeFont();
            Gui.Init(this);
            this.RefreshTabIndex();

            btnOk.Text = ResStr(4);
            btnCancel.Text = ResStr(5);
            label2.Text = ResStr(6);
            label15.Text = ResStr(7);
            // The title depends on fftEnabled: ResStr(9) in FFT mode, ResStr(8) otherwise.
            Text = fftEnabled ? ResStr(9) : ResStr(8);

            bolMacroOutput.FalseText = ResStr(11);
            bolMacroOutput.TrueText = ResStr(12);
            label4.Text = ResStr(13);
            bolHighSamplingOut.FalseText = ResStr(14);
            bolHighSamplingOut.TrueText = ResStr(15);
            label6.Text = ResStr(16);
            label8.Text = ResStr(17);

            FftModeEnabled = fftEnabled;
            Result = result;
            PathIndex = pathIndex;
            Flow = new EditorFlow<OutputCutResultForm>(this);
            Flow.Add(txtOutputFolder, x => x.Args.SavePath);
            // The third lambda passes OutputSpanRange, the same range editor_Validate checks
            // against.
            Flow.Add(numOutputSpan, x => x.Args.OutputSpan, x => x.OutputSpanRange);
            Flow.Add(bolMacroOutput, x => x.Args.MacroEnabled);
            Flow.Add(bolHighSamplingOut, x => x.Args.HighSamplingOutEnabled);
        }

        /// <summary>
        /// The lower bound is the path's TrendInterval divided by 1000 and the upper bound is 100;
        /// for example, a TrendInterval of 50 gives 0.05 to 100.
        /// </summary>
        private Range<double> OutputSpanRange =>
            Range.New<double>(Result.PathResults[PathIndex].TrendInterval / 1000d, 100);

        /// <summary>
        /// PathIndex is zero-based, so index 0 yields a name ending in "_Path1", prefixed
        /// "CutResult" or "FftResult" by mode.
        /// </summary>
        private string DefaultFileName =>
            $"{(FftModeEnabled ? "FftResult" : "CutResult")}_{Result.BeginDate.ToYYYYMMDD(true)}_{Result.BeginDate.ToHHMMSSFFF(true)}_Path{PathIndex + 1}";

        private void OutputCutResultForm_Load(object sender, EventArgs e)
        {
            // Update(false) is called after Args is changed in code, while ctl_Change calls
            // Update() after a control edit.
            Args.SavePath = Program.DocPath + "\\" + DefaultFileName + "." + CutResultExcel.Extension;
            editor.Update(false);
        }

        private void btnOutputPath_Click(object sender, EventArgs e)
        {
            // Runs first so a path typed into txtOutputFolder reaches Args.SavePath before it is
            // read below.
            editor.Update();

            var defaultFilePath = Args.SavePath;
            // A path without the expected extension is treated as a folder, and the default file
            // name is appended to it.
            if (!HasFileName)
            {
                defaultFilePath += "\\" + DefaultFileName + "." + CutResultExcel.Extension;
            }

            string savePath = KmSaveFileDialog.ShowAndOpen(this, CutResultExcel.Extension, defaultFilePath);
            // An empty result, such as a cancelled dialog, leaves SavePath unchanged.
            if (savePath.IsNullOrWhiteSpace()) { return; }
            Args.SavePath = savePath;

            editor.Update(false);
        }

        /// <summary>
        /// Only the extension decides, compared without case, so a folder path without an extension
        /// gives false.
        /// </summary>
        private bool HasFileName =>
            Path.GetExtension(Args.SavePath).EqualsIgnoreCase("." + CutResultExcel.Extension);

        private void btnOk_Click(object sender, EventArgs e)
        {
            var cutResultOption = Args;
            // Splits OutputSpan into whole seconds and a millisecond remainder: 1.25 gives 1 s and
            // 250 ms, and fractions below 1 ms are dropped by the cast.
            var seconds = (int)cutResultOption.OutputSpan;
            var milliseconds = (int)(cutResultOption.OutputSpan * 1000 % 1000);
            // A false return from the progress-wrapped write shows an error box and keeps the
            // dialog open.
            if (
                !Skin.Progress(ResStr(1), () =>
                    {
                        // MtType is set on CutResultExcel itself before Write, so it is shared
                        // state.
                        CutResultExcel.MtType = Result.Mc.FocusType.StrToMtType();
                        // The same HasFileName split as the browse button: a full file path yields
                        // its directory and bare name, and a folder yields itself plus
                        // DefaultFileName.
                        var directory = HasFileName ? Path.GetDirectoryName(Args.SavePath) : Args.SavePath;
                        var fileName = HasFileName ? Path.GetFileNameWithoutExtension(Args.SavePath) : DefaultFileName;
                        return CutResultExcel.Write(
                            directory, fileName, Result, new TimeSpan(0, 0, 0, seconds, milliseconds), null,
                            FftModeEnabled, PathIndex, Result.Mc, null, Args);
                    })
                )
            {
                Program.ShowErrMsgBox(MsgBoxButtons.OK);
                return;
            }
            Toast.Show(this, ResStr(2));
            Close();
        }

        private void btnCancel_Click(object sender, EventArgs e)
        {
            Close();
        }

        private static string ResStr(int no) =>
            Program.ResStr.Get("OutputCutResultForm", no);

        private CutResultOutputArgs Args { get; set; } = new CutResultOutputArgs();

        private void editor_ConfigToCtl(object sender, EventArgs e)
        {
            Flow.ConfigToCtl();
            this.Draw();
        }

        private void Draw()
        {
            lpMacroEnabled.Visible = Result.Mc.MajorType.IsMcGroup();
            var hasHighSamplingMeasInfo = Result.HighSamplingMeasInfos.MeasInfos.Count > 0;
            // The high-sampling row appears when measurement infos exist, but its switch is
            // enabled only when the target path has trend data. Otherwise the hint row is shown.
            var hasHighSamplingResult = Result.TargetPathResult.HighSamplingResult.TrendCount > 0;
            lpHighSamplingEnabled.Visible = hasHighSamplingMeasInfo;
            lpHighSamplingWarningMsg.Visible = hasHighSamplingMeasInfo && !hasHighSamplingResult;
            bolHighSamplingOut.Enabled = hasHighSamplingResult;
        }

        private void editor_CtlToConfig(object sender, EventArgs e)
        {
            Flow.CtlToConfig();
        }

        private void editor_Validate(object sender, EventArgs e)
        {
            // Stores whatever ValidateValue returns for OutputSpan against the path's range.
            Args.OutputSpan = OutputSpanRange.ValidateValue(Args.OutputSpan);
        }

        private void ctl_Change(object s, EventArgs e)
        {
            editor.Update();
        }

        /// <summary>
        /// Name reported through IUserOperationInfo.
        /// </summary>
        public string OperationFormName => ResStr(10);
    }
}
