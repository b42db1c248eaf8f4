/*
 * Wizard pages that set up learning, each a caption on top with one input below. A page's Flow
 * pairs a config-to-control step with a control-to-config step. Input events call
 * OnCtlChange(true) to take the controls into the settings, and most GoForward overrides do it
 * once more before NavigateNext, so the last edit is kept. McPage has no way back and hands the
 * chosen machine straight to Seq.SelectMc. The later pages read and write Config or
 * Seq.CommonConfig.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using GalleVio.Ai;
using GalleVio.ServiceArgses;
using Ralvero.Common.Data;
using Ralvero.Common.UI;
using Ralvero.VALVARIO.KMLib;
using Ralvero.VALVARIO.KMLib.Controls;
using Ralvero.VALVARIO.KMLib.Work;
using Ralvero.VALVARIO.ViewerPluginBase;

namespace Ralvero.VALVARIO.AbnormalDetectionAiPlugin.Pages
{
    /// <summary>A page built in code: a caption on top and its controls below it.</summary>
    static class SimplePage
    {
        /// <summary>
        /// Returns a new 40-pixel label in the page font's family at 12 pt. Callers add it after
        /// the content: the control added last docks first, so the caption takes the top and the
        /// filling content takes the rest.
        /// </summary>
        public static Label Caption(Control page, string text)
        {
            return new Label { Dock = DockStyle.Top, Height = 40, TextAlign = ContentAlignment.MiddleLeft, Text = text, Font = new Font(page.Font.FontFamily, 12f) };
        }
    }

    /// <summary>A page that goes back and on; on, it takes its controls into the settings first.</summary>
    class NextCommonLearningPage : CommonLearningPageBase
    {
        public override bool CanUsePrevButton => true;
        public override bool CanUseNextButton => true;
        /// <summary>
        /// Taking the controls first means an edit whose change event has not fired yet (a box not
        /// yet left, for instance) still reaches the settings before moving on.
        /// </summary>
        public override void GoForward() { OnCtlChange(true); NavigateNext(); }
    }

    /// <summary>自動学習: as <see cref="NextCommonLearningPage"/>.</summary>
    class NextAutoLearningPage : AutoLearningPageBase
    {
        public override bool CanUsePrevButton => true;
        public override bool CanUseNextButton => true;
        public override void GoForward() { OnCtlChange(true); NavigateNext(); }
    }

    /// <summary>自動学習: the machine whose automatic learning is set (its settings are read from the server).</summary>
    class McPage : AutoLearningPageBase
    {
        private readonly ListBox lstMc = new ListBox { Dock = DockStyle.Fill, IntegralHeight = false, FormattingEnabled = true };

        public McPage()
        {
            pnlMain.Controls.Add(lstMc);
            pnlMain.Controls.Add(SimplePage.Caption(this, ResStr(1)));
            // Items are MachineInfo objects, shown through McStr with a space separator; any other
            // item shows as blank.
            lstMc.Format += (_, e) => e.Value = (e.ListItem as MachineInfo)?.McStr(" ") ?? "";
            // A double click acts as Next.
            lstMc.DoubleClick += (_, _) => GoForward();
            Gui.Init(this);
        }

        /// <summary>
        /// First page of the automatic sequence, so the back button is off.
        /// </summary>
        public override bool CanUsePrevButton => false;
        public override bool CanUseNextButton => true;

        protected override void OnNavigatingInner()
        {
            // The list is refilled each time the page is reached.
            var mcs = Seq.GetMachineInfos();
            lstMc.Items.Clear();
            lstMc.Items.AddRange(mcs.Cast<object>().ToArray());
            // Reselects the machine whose McId matches Seq.Mc; otherwise it picks the first
            // machine, or nothing when the list is empty.
            lstMc.SelectedItem = mcs.FirstOrDefault(x => x.McId == Seq.Mc?.McId) ?? mcs.FirstOrDefault();
        }

        /// <summary>Reads the chosen machine's settings, then goes on.</summary>
        public override void GoForward()
        {
            if (!(lstMc.SelectedItem is MachineInfo mc)) Program.ThrowException(ResStr(2));
            // The machine goes to Seq.SelectMc inside Skin.Progress and not through a Flow, and
            // this finishes before NavigateNext is called.
            Skin.Progress(ResStr(3), () => Seq.SelectMc((MachineInfo)lstMc.SelectedItem));
            NavigateNext();
        }

        static string ResStr(int no) => ViewerPlugin.ResStr.Get(nameof(McPage), no);
    }

    /// <summary>自動学習: the period of runs learnt.</summary>
    class DatePage : NextAutoLearningPage
    {
        private readonly DateTimePicker dtpMin = new DateTimePicker { Format = DateTimePickerFormat.Short, Width = 140, Dock = DockStyle.Left };
        private readonly DateTimePicker dtpMax = new DateTimePicker { Format = DateTimePickerFormat.Short, Width = 140, Dock = DockStyle.Left };

        public DatePage()
        {
            // Left-docked controls dock in reverse order of adding, so the row reads min, "～", max
            // from left to right.
            var row = new Panel { Dock = DockStyle.Top, Height = 32 };
            row.Controls.Add(dtpMax);
            row.Controls.Add(new Label { Text = "～", Width = 30, Dock = DockStyle.Left, TextAlign = ContentAlignment.MiddleCenter });
            row.Controls.Add(dtpMin);
            pnlMain.Controls.Add(row);
            pnlMain.Controls.Add(SimplePage.Caption(this, ResStr(1)));
            // Each pick is taken into the settings at once.
            dtpMin.ValueChanged += (_, _) => OnCtlChange(true);
            dtpMax.ValueChanged += (_, _) => OnCtlChange(true);
            Gui.Init(this);
        }

        /// <summary>
        /// Built anew on each read; it copies the two dates between Config and the pickers in each
        /// direction.
        /// </summary>
        protected override EditorFlow<AutoLearningSeq> Flow
        {
            get
            {
                var flow = new EditorFlow<AutoLearningSeq>(Seq);
                flow.AddConfigToCtl(() =>
                {
                    // Only the date part is shown and stored, so any time of day in the settings
                    // is dropped when the pickers are written back.
                    dtpMin.Value = Config.DateMin.Date;
                    dtpMax.Value = Config.DateMax.Date;
                });
                flow.AddCtlToConfig(() =>
                {
                    Config.DateMin = dtpMin.Value.Date;
                    Config.DateMax = dtpMax.Value.Date;
                });
                return flow;
            }
        }

        static string ResStr(int no) => ViewerPlugin.ResStr.Get(nameof(DatePage), no);
    }

    /// <summary>自動学習: the trends of the machine that are learnt.</summary>
    class TrendTypesForAutoPage : NextAutoLearningPage
    {
        private readonly CheckedListBox lstTrends = new CheckedListBox { Dock = DockStyle.Fill, CheckOnClick = true, IntegralHeight = false };
        private List<CutResultTrendInfo> trendInfos = new List<CutResultTrendInfo>();

        public TrendTypesForAutoPage()
        {
            pnlMain.Controls.Add(lstTrends);
            pnlMain.Controls.Add(SimplePage.Caption(this, ResStr(1)));
            // Ticked by the user: taken once the list holds the tick. The saved ticks set before the page is shown need nothing.
            lstTrends.ItemCheck += (_, _) => { if (IsHandleCreated) BeginInvoke((Action)(() => OnCtlChange(true))); };
            Gui.Init(this);
        }

        /// <summary>Lists the trends the server knows for the machine.</summary>
        protected override void OnNavigatingInner()
        {
            var service = Program.Viewer.Service;
            // Skin.Progress passes back the service call's result; a null answer becomes an empty
            // list, so the page then offers no trends.
            trendInfos = Skin.Progress(ResStr(2), () => service.GetCutResultTrendInfos(service.LoginKey, new GetCutResultTrendInfosArgs { McId = Config.McId }))
                ?? new List<CutResultTrendInfo>();
            lstTrends.Items.Clear();
            // Only the display names go into the list; list index i matches trendInfos[i], which
            // both Flow steps rely on.
            lstTrends.Items.AddRange(trendInfos.Select(x => (object)x.NameWithUnit).ToArray());
        }

        public override void GoForward()
        {
            // The ticks are taken first, so the check below sees the current list, which must hold
            // at least one trend.
            OnCtlChange(true);
            if (Config.TrendInfos.Any().Not()) Program.ThrowException(ResStr(3));
            NavigateNext();
        }

        protected override EditorFlow<AutoLearningSeq> Flow
        {
            get
            {
                var flow = new EditorFlow<AutoLearningSeq>(Seq);
                flow.AddConfigToCtl(() =>
                {
                    // This step walks trendInfos, so it can tick only the trends that
                    // OnNavigatingInner has already loaded.
                    for (var i = 0; i < trendInfos.Count; i++)
                    {
                        // Saved trends are matched by TrendType and NameWithUnit. A saved trend
                        // the server no longer lists stays unticked and is dropped the next time
                        // the ticks are taken.
                        lstTrends.SetItemChecked(i, Config.TrendInfos.Any(x => x.TrendType == trendInfos[i].TrendType && x.NameWithUnit == trendInfos[i].NameWithUnit));
                    }
                });
                flow.AddCtlToConfig(() =>
                {
                    // Replaces the whole list with the ticked server entries, in list order.
                    Config.TrendInfos = lstTrends.CheckedIndices.Cast<int>().Select(i => trendInfos[i]).ToList();
                });
                return flow;
            }
        }

        static string ResStr(int no) => ViewerPlugin.ResStr.Get(nameof(TrendTypesForAutoPage), no);
    }

    /// <summary>How much of the normal data is learnt (the rest evaluates the learning).</summary>
    class LearningRatioPage : NextCommonLearningPage
    {
        private readonly NumericBox numRatio = new NumericBox { Width = 100, Dock = DockStyle.Left };

        public LearningRatioPage()
        {
            var row = new Panel { Dock = DockStyle.Top, Height = 32 };
            // Left-docked: the box, added later, docks first and sits to the left of the "%"
            // label.
            row.Controls.Add(new Label { Text = "%", Width = 30, Dock = DockStyle.Left, TextAlign = ContentAlignment.MiddleLeft });
            row.Controls.Add(numRatio);
            pnlMain.Controls.Add(row);
            pnlMain.Controls.Add(SimplePage.Caption(this, ResStr(1)));
            // Taken when the box is validated on losing focus; GoForward takes it again in case
            // that has not happened yet.
            numRatio.Validated += (_, _) => OnCtlChange(true);
            Gui.Init(this);
        }

        protected override EditorFlow<ICommonLearningSeq> Flow
        {
            get
            {
                var flow = new EditorFlow<ICommonLearningSeq>(Seq);
                // Binds the box to LearningRatio, with LearningRatioRange as the range passed for
                // it.
                flow.Add(numRatio, x => x.CommonConfig.LearningRatio, x => x.CommonConfig.LearningRatioRange);
                return flow;
            }
        }

        static string ResStr(int no) => ViewerPlugin.ResStr.Get(nameof(LearningRatioPage), no);
    }

    /// <summary>The AI program that learns (the ones the server offers).</summary>
    class AiSelectPage : NextCommonLearningPage
    {
        private readonly ListBox lstProgram = new ListBox { Dock = DockStyle.Fill, IntegralHeight = false, FormattingEnabled = true };

        public AiSelectPage()
        {
            pnlMain.Controls.Add(lstProgram);
            pnlMain.Controls.Add(SimplePage.Caption(this, ResStr(1)));
            // Items are program names; the text shown for each comes from ProgramText.
            lstProgram.Format += (_, e) => e.Value = ProgramText(e.ListItem as string);
            lstProgram.SelectedIndexChanged += (_, _) => OnCtlChange(true);
            Gui.Init(this);
        }

        protected override EditorFlow<ICommonLearningSeq> Flow
        {
            get
            {
                var flow = new EditorFlow<ICommonLearningSeq>(Seq);
                flow.AddConfigToCtl(() =>
                {
                    // The list is filled once, on the first config-to-control pass; later passes
                    // only move the selection.
                    if (lstProgram.Items.Count == 0) lstProgram.Items.AddRange(CommonLearningConfig.ProgramNames.Cast<object>().ToArray());
                    lstProgram.SelectedItem = Seq.CommonConfig.ProgramName;
                });
                flow.AddCtlToConfig(() =>
                {
                    // When nothing is selected, the saved program stays as it was.
                    if (lstProgram.SelectedItem is string name) Seq.CommonConfig.ProgramName = name;
                });
                return flow;
            }
        }

        /// <summary>The program's name and what it does (from the string table, else its name).</summary>
        static string ProgramText(string program)
        {
            // Strings from number 10 up describe the programs in ProgramNames order; e.g. the
            // third name (index 2) reads string 12.
            var index = CommonLearningConfig.ProgramNames.IndexOf(program);
            var text = index < 0 ? "" : ResStr(10 + index);
            // An empty table entry or an unknown name falls back to the name itself, and a null
            // name to an empty string.
            return text.IsNullOrEmpty() ? program ?? "" : text;
        }

        static string ResStr(int no) => ViewerPlugin.ResStr.Get(nameof(AiSelectPage), no);
    }
}
