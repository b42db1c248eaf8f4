/*
 * Wizard pages that edit the learning settings, each a panel of WinForms controls built in its
 * constructor. Most pages map their controls to and from the settings that their sequence shares
 * (SearchConfig, Config and the search Result) through an EditorFlow, from which OnCtlChange(true)
 * writes the controls back. OnNavigatingInner fills lists from the viewer before a page is shown.
 * GoForward writes the controls, checks the settings or runs the search, and only then reaches
 * NavigateNext. Every page adds its caption last, and because WinForms docks the last-added
 * control first, the caption sits at the top.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using GalleVio;
using GalleVio.Ai;
using GalleVio.ServiceArgses;
using Ralvero.Common.Data;
using Ralvero.Common.UI;
using Ralvero.VALVARIO.KMLib;
using Ralvero.VALVARIO.KMLib.Controls;
using Ralvero.VALVARIO.ViewerPluginBase;

namespace Ralvero.VALVARIO.AbnormalDetectionAiPlugin.Pages
{
    /// <summary>学習: a page that goes back and on; on, it takes its controls into the settings first.</summary>
    class NextLearningPage : LearningPageBase
    {
        public override bool CanUsePrevButton => true;
        public override bool CanUseNextButton => true;
        /// <summary>
        /// The controls are written to the settings before NavigateNext, so the next page sees the
        /// values entered here.
        /// </summary>
        public override void GoForward() { OnCtlChange(true); NavigateNext(); }
    }

    /// <summary>学習: the machine and the period whose data is learnt.</summary>
    class McAndDatePage : NextLearningPage
    {
        private readonly ListBox lstMc = new ListBox { Dock = DockStyle.Fill, IntegralHeight = false, FormattingEnabled = true };
        private readonly DateTimePicker dtpMin = new DateTimePicker { Format = DateTimePickerFormat.Short, Width = 140, Dock = DockStyle.Left };
        private readonly DateTimePicker dtpMax = new DateTimePicker { Format = DateTimePickerFormat.Short, Width = 140, Dock = DockStyle.Left };

        public McAndDatePage()
        {
            // The row's controls are added right to left: dtpMin is added last, so it is docked
            // leftmost, and the row reads "min ～ max".
            var row = new Panel { Dock = DockStyle.Top, Height = 32 };
            row.Controls.Add(dtpMax);
            row.Controls.Add(new Label { Text = "～", Width = 30, Dock = DockStyle.Left, TextAlign = ContentAlignment.MiddleCenter });
            row.Controls.Add(dtpMin);
            // The list is added before the row and the caption, so it fills whatever space is left
            // below them.
            pnlMain.Controls.Add(lstMc);
            pnlMain.Controls.Add(row);
            pnlMain.Controls.Add(SimplePage.Caption(this, ResStr(1)));
            // Only the display text is set here; the items stay MachineInfo objects, so the Flow
            // below can read McId from them. A non-MachineInfo item shows "".
            lstMc.Format += (_, e) => e.Value = (e.ListItem as MachineInfo)?.McStr(" ") ?? "";
            Gui.Init(this);
        }

        protected override void OnNavigatingInner()
        {
            // Machines whose major type is a CSV group are left out, and the list is filled again
            // each time the page is reached.
            var mcs = Program.Viewer.GetMachineInfos(false).Where(x => x.MajorType.IsCsvGroup().Not()).ToList();
            lstMc.Items.Clear();
            lstMc.Items.AddRange(mcs.Cast<object>().ToArray());
        }

        public override void GoForward()
        {
            OnCtlChange(true);
            // The check runs after the controls are written, so it catches a machine that was
            // neither picked now nor kept from earlier settings.
            if (SearchConfig.McId.IsNullOrEmpty()) Program.ThrowException(ResStr(2));
            NavigateNext();
        }

        protected override EditorFlow<LearningSeq> Flow
        {
            get
            {
                var flow = new EditorFlow<LearningSeq>(Seq);
                flow.AddConfigToCtl(() =>
                {
                    // If the stored McId is not among the listed machines, FirstOrDefault gives
                    // null and the selection is cleared.
                    lstMc.SelectedItem = lstMc.Items.Cast<MachineInfo>().FirstOrDefault(x => x.McId == SearchConfig.McId);
                    // Only the date part is shown and kept, so both ends of the period are at
                    // midnight.
                    dtpMin.Value = SearchConfig.DateMin.Date;
                    dtpMax.Value = SearchConfig.DateMax.Date;
                });
                flow.AddCtlToConfig(() =>
                {
                    // With nothing selected, the McId already in the settings is kept rather than
                    // cleared, so an earlier choice survives.
                    SearchConfig.McId = (lstMc.SelectedItem as MachineInfo)?.McId ?? SearchConfig.McId;
                    SearchConfig.DateMin = dtpMin.Value.Date;
                    SearchConfig.DateMax = dtpMax.Value.Date;
                });
                return flow;
            }
        }

        static string ResStr(int no) => ViewerPlugin.ResStr.Get(nameof(McAndDatePage), no);
    }

    /// <summary>学習: the process (part, process, program) of the runs, and the runs found.</summary>
    class ProcessPage : NextLearningPage
    {
        private readonly TextBox txtPartsNo = new TextBox { Dock = DockStyle.Top };
        private readonly TextBox txtProcess = new TextBox { Dock = DockStyle.Top };
        private readonly TextBox txtPrg = new TextBox { Dock = DockStyle.Top };
        private readonly Label lblFound = new Label { Dock = DockStyle.Top, Height = 32, TextAlign = ContentAlignment.MiddleLeft };

        public ProcessPage()
        {
            pnlMain.Controls.Add(lblFound);
            // The pairs are listed bottom-up because of the docking order. Each box is added
            // before its label, so the label ends up above it, and on screen the fields read part
            // number, process, program from the top.
            foreach (var (text, box) in new[] { (ResStr(4), txtPrg), (ResStr(3), txtProcess), (ResStr(2), txtPartsNo) })
            {
                pnlMain.Controls.Add(box);
                pnlMain.Controls.Add(new Label { Text = text, Dock = DockStyle.Top, Height = 24, TextAlign = ContentAlignment.BottomLeft });
            }
            pnlMain.Controls.Add(SimplePage.Caption(this, ResStr(1)));
            Gui.Init(this);
        }

        /// <summary>Finds the runs; there must be some.</summary>
        public override void GoForward()
        {
            OnCtlChange(true);
            // The search uses the values that were just written and runs under a progress display.
            Skin.Progress(ResStr(5), () => Result.Search(Seq));
            // The count is shown before the empty check, so a search that finds no runs still
            // shows the count 0 when the step is rejected.
            lblFound.Text = ResStr(6).FormatStr(Result.Items.Count);
            if (Result.Items.Any().Not()) Program.ThrowException(ResStr(7));
            NavigateNext();
        }

        protected override EditorFlow<LearningSeq> Flow
        {
            get
            {
                var flow = new EditorFlow<LearningSeq>(Seq);
                flow.Add(txtPartsNo, x => x.SearchConfig.WorkPartsNo);
                flow.Add(txtProcess, x => x.SearchConfig.ProcessName);
                flow.Add(txtPrg, x => x.SearchConfig.MainPrgNo);
                return flow;
            }
        }

        static string ResStr(int no) => ViewerPlugin.ResStr.Get(nameof(ProcessPage), no);
    }

    /// <summary>学習: the folder of the CSV files (one file one item).</summary>
    class CsvDirPage : NextLearningPage
    {
        private readonly TextBox txtDir = new TextBox { Dock = DockStyle.Fill };
        private readonly KmButton btnDir = new KmButton { Text = "...", Width = 60, Dock = DockStyle.Right };

        public CsvDirPage()
        {
            var row = new Panel { Dock = DockStyle.Top, Height = 30 };
            row.Controls.Add(txtDir);
            row.Controls.Add(btnDir);
            pnlMain.Controls.Add(row);
            pnlMain.Controls.Add(SimplePage.Caption(this, ResStr(1)));
            btnDir.Click += (_, _) =>
            {
                using (var dlg = new FolderBrowserDialog { SelectedPath = txtDir.Text })
                {
                    if (dlg.ShowDialog(this) == DialogResult.OK) txtDir.Text = dlg.SelectedPath;
                }
            };
            Gui.Init(this);
        }

        public override void GoForward()
        {
            OnCtlChange(true);
            // The condition is true both when CsvDir is null and when the folder does not exist,
            // so both block the search.
            if (SearchConfig.CsvDir?.Exists != true) Program.ThrowException(ResStr(2));
            Skin.Progress(ResStr(3), () => Result.Search(Seq));
            if (Result.Items.Any().Not()) Program.ThrowException(ResStr(4));
            NavigateNext();
        }

        protected override EditorFlow<LearningSeq> Flow
        {
            get
            {
                var flow = new EditorFlow<LearningSeq>(Seq);
                flow.Add(txtDir, x => x.SearchConfig.CsvDirPath);
                return flow;
            }
        }

        static string ResStr(int no) => ViewerPlugin.ResStr.Get(nameof(CsvDirPage), no);
    }

    /// <summary>学習: the high-speed sampling setting whose measurements are learnt (all its channels).</summary>
    class HighSamplingPage : NextLearningPage
    {
        private readonly ListBox lstSetting = new ListBox { Dock = DockStyle.Fill, IntegralHeight = false, FormattingEnabled = true };

        public HighSamplingPage()
        {
            pnlMain.Controls.Add(lstSetting);
            pnlMain.Controls.Add(SimplePage.Caption(this, ResStr(1)));
            lstSetting.Format += (_, e) => e.Value = (e.ListItem as GalleVio.SqlServerModel.HighSpeedSamplingSetting)?.SettingName ?? "";
            Gui.Init(this);
        }

        protected override void OnNavigatingInner()
        {
            // The settings are fetched for the machine that was chosen on the earlier machine page
            // (SearchConfig.McId).
            var settings = Skin.Progress(ResStr(2), () => Program.Viewer.Service.SearchHighSpeedSamplingSettings(new SearchHighSpeedSamplingSettingArgs(SearchConfig.McId)));
            lstSetting.Items.Clear();
            lstSetting.Items.AddRange(settings.Cast<object>().ToArray());
            // The setting kept in Config is selected again; when none matches, the selection is
            // null.
            lstSetting.SelectedItem = settings.FirstOrDefault(x => x.Id == Config.HighSamplingSettingId);
        }

        /// <summary>Finds the setting's measurements and learns all their channels.</summary>
        public override void GoForward()
        {
            // This page has no Flow and doesn't call OnCtlChange; the picked setting is written to
            // Config directly below.
            if (!(lstSetting.SelectedItem is GalleVio.SqlServerModel.HighSpeedSamplingSetting setting))
            {
                Program.ThrowException(ResStr(3));
                // The return ends the method, so setting is definitely assigned in the code that
                // follows.
                return;
            }
            Config.HighSamplingSettingId = setting.Id;
            Config.HighSamplingSettingName = setting.SettingName;
            // The setting's save span becomes the sampling interval, e.g. DataSaveSpanMsec 10
            // gives 10 ms.
            Config.HighSamplingInterval = TimeSpan.FromMilliseconds(setting.Detail.DataSaveSpanMsec);
            Skin.Progress(ResStr(4), () => Result.Search(Seq));
            if (Result.Items.Any().Not()) Program.ThrowException(ResStr(5));
            // This runs after the search because ColNames comes from it. Every column is learnt,
            // e.g. 3 column names give indexes [0, 1, 2].
            Config.CsvColIndexes = Enumerable.Range(0, Result.ColNames.Count).ToList();
            NavigateNext();
        }

        static string ResStr(int no) => ViewerPlugin.ResStr.Get(nameof(HighSamplingPage), no);
    }

    /// <summary>学習: the log number the data is limited to (-1: all).</summary>
    class LogNoPage : NextLearningPage
    {
        private readonly NumericBox numLogNo = new NumericBox { Width = 120, Dock = DockStyle.Top };

        public LogNoPage()
        {
            pnlMain.Controls.Add(numLogNo);
            pnlMain.Controls.Add(SimplePage.Caption(this, ResStr(1)));
            // The value is written to the settings as soon as the box is validated, not only when
            // moving on.
            numLogNo.Validated += (_, _) => OnCtlChange(true);
            Gui.Init(this);
        }

        protected override EditorFlow<LearningSeq> Flow
        {
            get
            {
                var flow = new EditorFlow<LearningSeq>(Seq);
                // The value is kept within -1 to 9999, with -1 as the lower end.
                flow.Add(numLogNo, x => x.Config.LogNo, _ => Ralvero.Common.Data.Range.New(-1, 9999));
                return flow;
            }
        }

        static string ResStr(int no) => ViewerPlugin.ResStr.Get(nameof(LogNoPage), no);
    }

    /// <summary>
    /// 学習: abnormal data made from normal items (a spike, a gain change …) to evaluate the
    /// learning when there is no abnormal data.
    /// </summary>
    class SimulatedNgDataPage : NextLearningPage
    {
        private readonly ListBox lstType = new ListBox { Dock = DockStyle.Fill, IntegralHeight = false, FormattingEnabled = true };

        public SimulatedNgDataPage()
        {
            pnlMain.Controls.Add(lstType);
            pnlMain.Controls.Add(SimplePage.Caption(this, ResStr(1)));
            lstType.Items.AddRange(AiSimulatedNgTypeMixIn.GetAll(false).Cast<object>().ToArray());
            lstType.Format += (_, e) => e.Value = e.ListItem is AiSimulatedNgType t ? t.Name() : "";
            // Each change of the picked type is written to the settings at once.
            lstType.SelectedIndexChanged += (_, _) => OnCtlChange(true);
            Gui.Init(this);
        }

        protected override EditorFlow<LearningSeq> Flow
        {
            get
            {
                var flow = new EditorFlow<LearningSeq>(Seq);
                flow.AddConfigToCtl(() => lstType.SelectedItem = Config.SimulatedNgType);
                // Nothing selected is stored as AiSimulatedNgType.None.
                flow.AddCtlToConfig(() => Config.SimulatedNgType = lstType.SelectedItem is AiSimulatedNgType t ? t : AiSimulatedNgType.None);
                return flow;
            }
        }

        static string ResStr(int no) => ViewerPlugin.ResStr.Get(nameof(SimulatedNgDataPage), no);
    }

    /// <summary>学習: which items are normal (OK), which abnormal (NG) and which are left out.</summary>
    class GroupingPage : NextLearningPage
    {
        private readonly KmDataGridView dgv = new KmDataGridView { Dock = DockStyle.Fill, AllowUserToAddRows = false };
        private readonly DataGridViewComboBoxColumn clmGroup = new DataGridViewComboBoxColumn { Width = 120 };

        public GroupingPage()
        {
            dgv.Columns.Add(new DataGridViewTextBoxColumn { HeaderText = ResStr(2), ReadOnly = true, AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill });
            clmGroup.HeaderText = ResStr(3);
            // The "-" value marks an item that goes into neither the OK list nor the NG list.
            clmGroup.Items.AddRange("OK", "NG", "-");
            dgv.Columns.Add(clmGroup);
            dgv.CellValueChanged += (_, _) => OnCtlChange(true);
            // A combo box cell changes its value only on commit. Committing while it is dirty
            // makes CellValueChanged fire as soon as a value is picked, not after the cell is
            // left.
            dgv.CurrentCellDirtyStateChanged += (_, _) => { if (dgv.IsCurrentCellDirty) dgv.CommitEdit(DataGridViewDataErrorContexts.Commit); };
            pnlMain.Controls.Add(dgv);
            pnlMain.Controls.Add(SimplePage.Caption(this, ResStr(1)));
            Gui.Init(this);
        }

        /// <summary>Every item starts as OK the first time the items are grouped.</summary>
        protected override void OnNavigatingInner()
        {
            // This applies only when both lists are empty. Once any item is OK or NG, the user's
            // grouping is left alone.
            if (Config.OkItemKeys.Any().Not() && Config.NgItemKeys.Any().Not()) Config.OkItemKeys = Result.Items.Select(x => x.Key).ToList();
        }

        public override void GoForward()
        {
            OnCtlChange(true);
            // At least one OK item is needed; NG items are optional.
            if (Config.OkItemKeys.Any().Not()) Program.ThrowException(ResStr(4));
            NavigateNext();
        }

        protected override EditorFlow<LearningSeq> Flow
        {
            get
            {
                var flow = new EditorFlow<LearningSeq>(Seq);
                flow.AddConfigToCtl(() =>
                {
                    // The grid is sized to the search result, so its rows are the same as the
                    // items in order, and row i holds item i.
                    dgv.RowCount = Result.Items.Count;
                    foreach (var (item, i) in Result.Items.AndIndex())
                    {
                        dgv.Rows[i].Cells[0].Value = item.Name;
                        // A key found in neither list shows "-".
                        dgv.Rows[i].Cells[1].Value = Config.IsOkKey(item.Key) ? "OK" : Config.IsNgKey(item.Key) ? "NG" : "-";
                        // The item is kept on the row so that its Key can be read back when the
                        // grid is written to the settings.
                        dgv.Rows[i].Tag = item;
                    }
                });
                flow.AddCtlToConfig(() =>
                {
                    var rows = dgv.Rows.ToList();
                    // Both lists are rebuilt from the grid, so rows marked "-" drop out of both.
                    Config.OkItemKeys = rows.Where(x => (x.Cells[1].Value as string) == "OK").Select(x => x.TagOrDefault<LearningItemForViewer>().Key).ToList();
                    Config.NgItemKeys = rows.Where(x => (x.Cells[1].Value as string) == "NG").Select(x => x.TagOrDefault<LearningItemForViewer>().Key).ToList();
                });
                return flow;
            }
        }

        static string ResStr(int no) => ViewerPlugin.ResStr.Get(nameof(GroupingPage), no);
    }

    /// <summary>複数設備の自動学習: its name and the machines learnt together.</summary>
    class MultiAutoPage : MultiAutoLearningPageBase
    {
        private readonly TextBox txtName = new TextBox { Dock = DockStyle.Top };
        private readonly CheckedListBox lstMc = new CheckedListBox { Dock = DockStyle.Fill, CheckOnClick = true, IntegralHeight = false };
        /// <summary>
        /// This holds the machines in the same order as the list's rows, because the list shows
        /// only strings. Row index i maps to mcs[i].McId.
        /// </summary>
        private List<MachineInfo> mcs = new List<MachineInfo>();

        public MultiAutoPage()
        {
            pnlMain.Controls.Add(lstMc);
            pnlMain.Controls.Add(txtName);
            pnlMain.Controls.Add(SimplePage.Caption(this, ResStr(1)));
            Gui.Init(this);
        }

        /// <summary>
        /// This is the first page of its wizard, so there is no page to go back to.
        /// </summary>
        public override bool CanUsePrevButton => false;
        public override bool CanUseNextButton => true;

        protected override void OnNavigatingInner()
        {
            // Only machine-tool types are offered, unlike McAndDatePage, which excludes CSV
            // groups.
            mcs = Program.Viewer.GetMachineInfos(false).Where(x => x.MajorType.IsMc()).ToList();
            lstMc.Items.Clear();
            lstMc.Items.AddRange(mcs.Select(x => (object)x.McStr(" ")).ToArray());
        }

        public override void GoForward()
        {
            OnCtlChange(true);
            // The machines are checked only after the checked rows are written to Config.McIds.
            if (Config.McIds.Any().Not()) Program.ThrowException(ResStr(2));
            NavigateNext();
        }

        protected override EditorFlow<MultiAutoLearningSeq> Flow
        {
            get
            {
                var flow = new EditorFlow<MultiAutoLearningSeq>(Seq);
                flow.Add(txtName, x => x.Config.Name);
                flow.AddConfigToCtl(() =>
                {
                    // This relies on mcs and the list rows having the same order, which
                    // OnNavigatingInner sets up.
                    for (var i = 0; i < mcs.Count; i++) lstMc.SetItemChecked(i, Config.McIds.Contains(mcs[i].McId));
                });
                // The checked row indexes are turned back into machine ids through mcs.
                flow.AddCtlToConfig(() => Config.McIds = lstMc.CheckedIndices.Cast<int>().Select(i => mcs[i].McId).ToList());
                return flow;
            }
        }

        static string ResStr(int no) => ViewerPlugin.ResStr.Get(nameof(MultiAutoPage), no);
    }
}
