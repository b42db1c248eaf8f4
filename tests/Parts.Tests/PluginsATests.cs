/*
 * Drives three viewer plug-ins through their own sequences and forms: mail-notification rules,
 * high-speed sampling settings and abnormal-detection AI learning. The constructor takes the
 * shared PluginsBServerFixture, signs in through PluginsBViewer with machines HS1 and AI1, and
 * deletes every stored mail rule so each test starts with none; Dispose logs out. Steps that open
 * windows run inside PluginsBUi.Run, together with step objects (On, OnMsgBox, AdminPassword,
 * Pick) that act on the dialogs the code is expected to open, listed in that order. Helpers build
 * a sampling setting for HS1 and write trend CSV files of AI1 that the AI learning then reads
 * through the server.
 */
using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Text;
using System.Windows.Forms;
using GalleVio;
using GalleVio.Ai;
using GalleVio.SqlServerModel;
using Ralvero.Common.UI;
using Ralvero.Valvario.TORDAVEX;
using Ralvero.VALVARIO.AbnormalDetectionAiPlugin;
using Ralvero.VALVARIO.AbnormalDetectionAiPlugin.Pages;
using Ralvero.VALVARIO.HighSpeedSamplingPlugin;
using Ralvero.VALVARIO.HighSpeedSamplingPlugin.Edit;
using Ralvero.VALVARIO.HighSpeedSamplingPlugin.Menu;
using Ralvero.VALVARIO.KMLib;
using Ralvero.VALVARIO.KMLib.Enums;
using Ralvero.VALVARIO.KMLib.Forms;
using Ralvero.VALVARIO.KMLib.Mc;
using Ralvero.VALVARIO.KMLib.Work;
using Ralvero.VALVARIO.MailNotifications;
using Ralvero.VALVARIO.ViewerPluginBase;
using Xunit;
using AiPlugin = Ralvero.VALVARIO.AbnormalDetectionAiPlugin.ViewerPlugin;

namespace Parts.Tests
{
    /// <summary>
    /// The plug-ins 010 (abnormal-detection AI), 012 (high-speed sampling) and 013 (mail notifications)
    /// through their own code, hosted as the viewer hosts them, against the stand-in server.
    /// </summary>
    [Collection("Viewer plug-ins")]
    public class PluginsATests : IDisposable
    {
        readonly PluginsBServerFixture _server;
        /// <summary>
        /// The session returned by SignIn; tests call the server directly through it to seed data
        /// and to read it back.
        /// </summary>
        readonly WebService _service;

        public PluginsATests(PluginsBServerFixture server)
        {
            _server = server;
            var hs1 = PluginsBViewer.Machine("HS1", "Machining center 1");
            hs1.CncType = "FANUC 30i";
            // HS1 is used by the mail and sampling tests and AI1 by the AI tests; HS1 is given a
            // CNC type before sign-in.
            _service = PluginsBViewer.SignIn(hs1, PluginsBViewer.Machine("AI1", "Machining center 2"));
            // Rules left by earlier tests would break the single-rule and row-count assertions
            // below.
            foreach (var data in _service.GetMailNotificationDatas()) _service.DeleteMailNotificationData(data);
        }

        public void Dispose() => _service.Logout();

        /// <summary>
        /// Reads the machine as the viewer knows it, so a setting saved with it carries the
        /// viewer's name for the machine.
        /// </summary>
        MachineInfo Mc(string mcId) => Program.Viewer.GetMachineInfo(mcId);

        #region 013 mail notifications
        /// <summary>
        /// Builds a rule that passes validation: machine HS1, the given addresses and the Alarm
        /// event. Tests remove one part to make it fail, and called with no addresses it has an
        /// empty address list.
        /// </summary>
        static MailNotificationData NewRule(string remarks, params string[] addresses)
        {
            var data = new MailNotificationData() { Remarks = remarks };
            data.TargetMcIdList.Add("HS1");
            data.MailAddressList.AddRange(addresses);
            data.MailNotificationList.Add(MailNotificationType.Alarm);
            return data;
        }

        [Fact]
        public void MailNotification_IsAddedEditedAndDeletedThroughTheSettingsWindow()
        {
            var afterAdd = new List<MailNotificationData>();
            var afterEdit = new List<MailNotificationData>();
            var afterDelete = new List<MailNotificationData>();
            // The three buttons are pressed in turn on one open form, and the server is read right
            // after each press, so the add, the edit and the delete are seen separately.
            PluginsBUi.Run(() =>
            {
                using (var form = new SettingForm())
                {
                    form.Show();
                    PluginsBUi.Find<Button>(form, "btnAdd").PerformClick();
                    afterAdd.AddRange(_service.GetMailNotificationDatas());

                    var grid = PluginsBUi.Find<DataGridView>(form, "dgvDatas");
                    grid.Rows[0].Selected = true;
                    PluginsBUi.Find<Button>(form, "btnEdit").PerformClick();
                    afterEdit.AddRange(_service.GetMailNotificationDatas());

                    grid.Rows[0].Selected = true;
                    PluginsBUi.Find<Button>(form, "btnDelete").PerformClick();
                    afterDelete.AddRange(_service.GetMailNotificationDatas());
                }
            },
            PluginsBUi.On<DataInputForm>(f =>
            {
                f.SetData(NewRule("line 1", "operator@example.com"));
                f.AcceptButton.PerformClick();
            }),
            PluginsBUi.On<DataInputForm>(f =>
            {
                var data = f.GetData();
                data.Remarks = "line 2";
                data.MailAddressList.Add("leader@example.com");
                f.SetData(data);
                f.AcceptButton.PerformClick();
            }),
            PluginsBUi.OnMsgBox(MsgBoxButtons.OK));

            var added = Assert.Single(afterAdd);
            Assert.Equal("line 1", added.Remarks);
            Assert.Equal(new[] { "HS1" }, added.TargetMcIdList);
            var edited = Assert.Single(afterEdit);
            // The edited rule keeps the added rule's Id, so it is updated in place and not
            // replaced.
            Assert.Equal(added.Id, edited.Id);
            Assert.Equal("line 2", edited.Remarks);
            // The new address is appended after the old one, in that order.
            Assert.Equal(new[] { "operator@example.com", "leader@example.com" }, edited.MailAddressList);
            Assert.Empty(afterDelete);
        }

        [Fact]
        public void MailNotificationList_IsFilteredByTheRemarksKeywordEntered()
        {
            // Two rules whose remarks differ by one word; only "night shift" contains the keyword
            // typed below.
            _service.AddMailNotificationData(NewRule("night shift", "a@example.com"));
            _service.AddMailNotificationData(NewRule("day shift", "b@example.com"));
            var shown = new List<int>();
            PluginsBUi.Run(() =>
                {
                    PluginsBViewer.RunMenuItem(Ralvero.VALVARIO.MailNotifications.ViewerPlugin.MenuId);
                    var form = PluginsBViewer.Window<SettingForm>();
                    var grid = PluginsBUi.Find<DataGridView>(form, "dgvDatas");
                    shown.Add(grid.RowCount);
                    // The remarks filter ticked, its "..." button: the keyword is typed in.
                    var remarks = PluginsBUi.Find<Ralvero.VALVARIO.KMV.Controls.CheckableStringsSelectCtrl>(form, "ctrlRemarks");
                    PluginsBUi.All<CheckBox>(remarks).First().Checked = true;
                    PluginsBUi.All<Button>(remarks).Single().PerformClick();
                    PluginsBUi.Find<Button>(form, "btnRefresh").PerformClick();
                    shown.Add(grid.RowCount);
                    form.Close();
                },
                PluginsBViewer.AdminPassword,
                PluginsBUi.On<InputDataGridViewForm<string>>(f =>
                {
                    // The keyword is entered as a new row of the dialog's only grid.
                    PluginsBUi.All<DataGridView>(f).Single().Rows.Add("night");
                    f.AcceptButton.PerformClick();
                }));
            // Two rows are shown before filtering and one after it.
            Assert.Equal(new[] { 2, 1 }, shown);
        }

        [Fact]
        public void MailNotificationRule_NeedsAMachineSomeoneToTellAValidAddressAndAnEvent()
        {
            // An empty string means the rule passes; any other text is the reason it fails.
            Assert.Equal("", DataInputForm.Validate(NewRule("", "operator@example.com")));
            var noMachine = NewRule("", "operator@example.com");
            noMachine.TargetMcIdList.Clear();
            Assert.NotEqual("", DataInputForm.Validate(noMachine));
            // With no address and no mail group there is nobody to tell, while a group alone is
            // enough.
            Assert.NotEqual("", DataInputForm.Validate(NewRule("")));
            var group = NewRule("");
            group.MailGroupIdList.Add("G1");
            Assert.Equal("", DataInputForm.Validate(group));
            // The message names the address that was refused.
            Assert.Contains("not-an-address", DataInputForm.Validate(NewRule("", "not-an-address")));
            var noEvent = NewRule("", "operator@example.com");
            noEvent.MailNotificationList.Clear();
            Assert.NotEqual("", DataInputForm.Validate(noEvent));

            Assert.True(new FilterCondition() { RemarksFilterEnabled = true, SelectedRemarksList = { "night" } }.Valid);
            // A keyword of only whitespace counts as no keyword while the filter is on, and is
            // ignored while the filter is off.
            Assert.False(new FilterCondition() { RemarksFilterEnabled = true, SelectedRemarksList = { " " } }.Valid);
            Assert.True(new FilterCondition() { RemarksFilterEnabled = false, SelectedRemarksList = { " " } }.Valid);
            // A keyword filter that is on without a keyword is refused (it would hide every rule).
            Assert.False(new FilterCondition() { RemarksFilterEnabled = true }.Valid);
        }
        #endregion

        #region 012 high-speed sampling
        /// <summary>A new setting of HS1 measuring spindle 1's load in one program span, enabled with a threshold.</summary>
        EditSeq CreateSetting(string name)
        {
            // Create raises EditStart exactly once, with ProcessSelect; the item is then filled
            // directly instead of through the wizard pages.
            var edit = new EditSeq();
            var started = new List<EditType>();
            edit.EditStart += (_, type) => started.Add(type);
            edit.Create();
            Assert.Equal(EditType.ProcessSelect, Assert.Single(started));
            edit.CurrentMcInfo = Mc("HS1");
            var item = edit.EditItem;
            item.McId = "HS1";
            item.Name = name;
            item.MainPrgNo = "O1000";
            item.MeasDevice = HighSamplingMeasDevice.McUnit;
            item.IsEnabled = true;
            // The axis details are filled after Validate, and index 0 is taken to exist by then.
            item.Validate();
            item.AxisDetails[0].Axis = AxisType.MainAxis;
            item.AxisDetails[0].MainAxisNo = 1;
            item.AxisDetails[0].DataType = (int)MainAxisSamplingDataType.Load;
            item.AxisDetails[0].IsEnabledThreshold = true;
            // Threshold 80 on spindle 1's load, with threshold checking turned on.
            item.AxisDetails[0].Threshold = 80;
            // A four-second span of block 12; the same span is given as both span lists of the
            // program detail.
            var span = new PrgSpan() { PrgName = "O1000", BlockNo = 12, BeginDate = new DateTime(2024, 5, 1, 10, 0, 0), EndDate = new DateTime(2024, 5, 1, 10, 0, 4) };
            item.ProgramDetails.Add(new ProgramDetail(new List<PrgSpan>() { span }, new List<PrgSpan>() { span }, "O1000"));
            return edit;
        }

        List<HighSpeedSamplingSetting> SettingsOfHs1()
        {
            // Loads the settings the way the menu window does, limited to HS1 by the config's
            // machine list.
            var menu = new MenuSeq();
            menu.Config.McIds = new List<string>() { "HS1" };
            menu.Refresh();
            return menu.Settings;
        }

        [Fact]
        public void HighSpeedSamplingSetting_IsListedFromItsMenuSwitchedOffAndDeleted()
        {
            // Earlier tests may have left settings on HS1; each is deleted by Id so the grid shows
            // only the one saved next.
            foreach (var old in SettingsOfHs1()) _service.DeleteHighSpeedSamplingSettings(new GalleVio.ServiceArgses.DeleteHighSpeedSamplingSettingArgs() { SettingIds = { old.Id } });
            // Saved as the wizard's sequence saves it (the wizard itself needs WPF).
            CreateSetting("spindle load").EndEdit();
            // Reduces the grid to name:enabled pairs joined by "|", or an empty string when no
            // rows remain.
            string Row(DataGridView grid) => string.Join("|", grid.Rows.Cast<DataGridViewRow>().Select(r => r.Cells["clmSettingName"].Value + ":" + r.Cells["clmIsEnabled"].Value));
            var rows = new List<string>();
            PluginsBUi.Run(() =>
                {
                    PluginsBViewer.RunMenuItem(Ralvero.VALVARIO.HighSpeedSamplingPlugin.ViewerPlugin.MenuId);
                    var form = PluginsBViewer.Window<MainForm>();
                    var grid = PluginsBUi.Find<DataGridView>(form, "dgv");
                    // Waits, pumping messages, until the form and its machine selector are both
                    // enabled before using them.
                    PluginsBUi.PumpUntil(() => form.Enabled && PluginsBUi.Find<Control>(form, "mcSelectCtrl").Enabled);
                    // The selector's only button opens the machine picker, answered by the Pick
                    // step with machine 1.
                    PluginsBUi.All<Button>(PluginsBUi.Find<Control>(form, "mcSelectCtrl")).Single().PerformClick();
                    rows.Add(Row(grid));
                    grid.Rows[0].Selected = true;
                    // Enable opens a switch form whose only box is set to false, turning the
                    // setting off.
                    PluginsBUi.Find<Button>(form, "btnEnable").PerformClick();
                    rows.Add(Row(grid));
                    grid.Rows[0].Selected = true;
                    // Delete asks for confirmation, answered Yes; a few pumps then let the grid
                    // refresh before it is read.
                    PluginsBUi.Find<Button>(form, "btnDelete").PerformClick();
                    PluginsBUi.Pump(5);
                    rows.Add(Row(grid));
                    form.Close();
                },
                PluginsBViewer.AdminPassword,
                PluginsBViewer.Pick("Machining center 1"),
                PluginsBUi.On<EnabledSwitchForm>(f =>
                {
                    PluginsBUi.All<BoolBox>(f).Single().Value = false;
                    f.AcceptButton.PerformClick();
                }),
                PluginsBUi.OnMsgBox(MsgBoxButtons.Yes));

            // An enabled row shows a resource text of MainForm and a disabled one an empty cell;
            // after the delete no rows remain.
            Assert.Equal(new[] { "spindle load:" + Ralvero.VALVARIO.HighSpeedSamplingPlugin.ViewerPlugin.ResStr.Get(nameof(MainForm), 2), "spindle load:", "" }, rows);
            Assert.Empty(SettingsOfHs1());
        }

        [Fact]
        public void PathCheck_OffersToContinueOnlyWhenNoPathHasAnError()
        {
            // The dialog the path check opens: one path with an error and one with a warning only, then a warning only.
            var offered = PluginsBUi.Run(() => new[]
            {
                new[] { new Ralvero.VALVARIO.HighSpeedSamplingPlugin.Edit.PathSelectPage.HighSamplingPathErrs() { ErrList = { "stop in span" } }, new Ralvero.VALVARIO.HighSpeedSamplingPlugin.Edit.PathSelectPage.HighSamplingPathErrs() { WarningList = { "other program" } } },
                new[] { new Ralvero.VALVARIO.HighSpeedSamplingPlugin.Edit.PathSelectPage.HighSamplingPathErrs() { WarningList = { "other program" } } },
            }.Select(errs =>
            {
                using (var form = new Ralvero.VALVARIO.HighSpeedSamplingPlugin.Edit.PathSelectPage.ErrInfoFrm() { Errs = errs.ToList() })
                {
                    form.Show();
                    // Messages are pumped so the form finishes showing before the button's
                    // visibility is read.
                    PluginsBUi.Pump(2);
                    // The list with an error hides Next, while the list with warnings only shows
                    // it.
                    return PluginsBUi.Find<Button>(form, "btnNext").Visible;
                }
            }).ToList());
            Assert.Equal(new[] { false, true }, offered);
        }

        [Fact]
        public void HighSpeedSamplingSetting_ConflictsOnlyWithTheMachinesOtherEnabledSettingsOfTheSameProgram()
        {
            HighSpeedSamplingSetting Setting(string id, string mcId, string prg, bool enabled)
                => new HighSpeedSamplingSetting() { Id = id, McId = mcId, MainPrgNo = prg, IsEnabled = enabled };
            var db = new List<HighSpeedSamplingSetting>()
            {
                Setting("A", "HS1", "O1000", true),
                Setting("B", "HS1", "O1000", false),
                Setting("C", "HS1", "O2000", true),
                Setting("D", "HS2", "O1000", true),
            };
            // A new enabled setting of HS1 and O1000 conflicts only with A: B is disabled, C has
            // another program and D another machine, and A's Id is returned as the one to disable.
            var (isOk, disable) = MenuSeq.CheckOtherMeasSetting(Setting("NEW", "HS1", "O1000", true), db);
            Assert.False(isOk);
            Assert.Equal(new[] { "A" }, disable);
            // A disabled new setting conflicts with nothing.
            Assert.True(MenuSeq.CheckOtherMeasSetting(Setting("NEW", "HS1", "O1000", false), db).isOk);
            // A setting with A's own Id is not counted against itself.
            Assert.True(MenuSeq.CheckOtherMeasSetting(Setting("A", "HS1", "O1000", true), db).isOk);
        }

        [Fact]
        public void SamplingSettings_NeedAMeasuredChannelAndAName()
        {
            // The channel from CreateSetting is valid, so the empty name is the one reason given.
            var edit = CreateSetting("");
            var (ok, reasons) = edit.SamplingSettingSeq.Validate();
            Assert.False(ok);
            Assert.Single(reasons);

            edit.EditItem.Name = "load";
            Assert.True(edit.SamplingSettingSeq.Validate().Item1);

            // On a DI point no enabled channel is the DI point's own reason.
            edit.EditItem.MeasDevice = HighSamplingMeasDevice.DiPoint;
            var di = edit.SamplingSettingSeq.Validate();
            // The same item is validated on each device in turn; only MeasDevice changes between
            // the two calls.
            edit.EditItem.MeasDevice = HighSamplingMeasDevice.AdUnit;
            var ad = edit.SamplingSettingSeq.Validate();
            Assert.False(di.Item1);
            Assert.False(ad.Item1);
            // Each device gives exactly one reason, and the two reasons differ.
            Assert.NotEqual(di.Item2.Single(), ad.Item2.Single());
        }

        [Fact]
        public void HighSpeedSamplingSetting_WhoseRunIsGoneOpensOnlyItsThresholdsAndSavesWithItsMachine()
        {
            // Clears HS1's settings so that Single below finds the one saved next.
            foreach (var old in SettingsOfHs1()) _service.DeleteHighSpeedSamplingSettings(new GalleVio.ServiceArgses.DeleteHighSpeedSamplingSettingArgs() { SettingIds = { old.Id } });
            // The run the setting was made from is not kept: no cut result of HS1 is stored for it.
            CreateSetting("spindle load").EndEdit();
            var saved = SettingsOfHs1().Single();
            var edit = new EditSeq();
            var started = new List<EditType>();
            // Records which edit step each call starts, if any.
            edit.EditStart += (_, type) => started.Add(type);

            // The program spans are picked from the run, so they cannot be edited.
            edit.Edit(saved);
            // Edit starts no step and leaves the sequence not editing, since the run the spans
            // came from is not stored.
            Assert.Empty(started);
            Assert.False(edit.IsEditing);

            // The thresholds need no run.
            edit.EditThreshold(saved);
            // EditThreshold goes straight to the threshold step.
            Assert.Equal(EditType.ThresholdSetting, Assert.Single(started));
            edit.EditItem.AxisDetails[0].Threshold = 90;
            edit.EndEdit();
            var after = SettingsOfHs1().Single();
            // The threshold change from 80 to 90 is saved, and the setting keeps HS1 and the
            // machine's viewer name.
            Assert.Equal((90d, "HS1", "Machining center 1"), (after.Detail.AxisDetails[0].Threshold, after.McId, after.EquipmentName));
        }
        #endregion

        #region 010 abnormal-detection AI
        /// <summary>
        /// Writes runs of AI1 where the stand-in server keeps cut results: normal ones (spindle load with a little noise)
        /// and one with a load spike; returns their start times (normal ones first).
        /// </summary>
        static List<DateTime> WriteRuns(int normal)
        {
            // Writes normal + 1 runs ten minutes apart, the first at 14:00 the day before today;
            // with normal = 5 the last starts at 14:50.
            var starts = new List<DateTime>();
            // A fixed seed makes the noise, and so the learned values, the same on every run of
            // the test.
            var random = new Random(1);
            for (var r = 0; r <= normal; r++)
            {
                var start = DateTime.Today.AddHours(-10).AddMinutes(r * 10);
                // One folder per run, named by its start time to the second, under
                // KmsFiles/AI1/CutResult relative to the working directory.
                var dir = Path.Combine(Path.GetFullPath("KmsFiles"), "AI1", "CutResult", start.ToString("yyyyMMddHHmmss"));
                Directory.CreateDirectory(dir);
                var csv = new StringBuilder("Date,Path,PrgName,BlockNo,MSPINDLE\n");
                for (var i = 0; i < 60; i++)
                {
                    // 60 samples 100 ms apart: a sine of amplitude 10 around 50, with a period of
                    // about 37.7 samples, plus noise in [0, 1), so a normal run peaks below 61.
                    var load = 50 + 10 * Math.Sin(i / 6.0) + random.NextDouble();
                    // Only the last run (r == normal) gets +40 on samples 30 to 32, which puts its
                    // peak well above any normal run's.
                    if (r == normal && i >= 30 && i < 33) load += 40;
                    // Invariant culture keeps the dot as decimal separator; the block number is i
                    // / 10, so blocks 0 to 5.
                    csv.Append($"{start.AddMilliseconds(i * 100).ToString("yyyy/MM/dd HH:mm:ss.fff", CultureInfo.InvariantCulture)},0,O1000,{i / 10},{load.ToString(CultureInfo.InvariantCulture)}\n");
                }
                File.WriteAllText(Path.Combine(dir, "trend.csv"), csv.ToString());
                starts.Add(start);
            }
            return starts;
        }

        /// <summary>Learns AI1's runs through the learning sequence: the normal runs OK, the spiked one NG.</summary>
        LearningResultKey LearnRuns()
        {
            // Five normal runs plus the spiked sixth.
            var starts = WriteRuns(5);
            var seq = new LearningSeq();
            seq.ClearConfig();
            seq.SearchConfig.SrcDataType = SrcDataType.KomMics;
            seq.SearchConfig.McId = "AI1";
            // From yesterday's midnight to today's, which takes in all six runs written from 14:00
            // yesterday.
            seq.SearchConfig.DateMin = DateTime.Today.AddDays(-1);
            seq.SearchConfig.DateMax = DateTime.Today;
            seq.Config.DisplayName = "AI1 load";
            seq.Config.TrendInfos = new List<CutResultTrendInfo>() { new CutResultTrendInfo(CutResultTrendType.MSPINDLE) };
            seq.Config.LearningRatio = 60;
            seq.Result.Search(seq);
            var keys = starts.Select(x => x.ToString("yyyyMMddHHmmss")).ToList();
            // The search must find exactly the six runs, keyed by start time in the written order.
            Assert.Equal(keys, seq.Result.Items.Select(x => x.Key).ToList());
            // The first five keys are OK and the sixth, the spiked run, is NG.
            seq.Config.OkItemKeys = keys.Take(5).ToList();
            seq.Config.NgItemKeys = keys.Skip(5).ToList();
            // Learning ends with a message box, confirmed OK.
            PluginsBUi.Run(seq.Learn, PluginsBUi.OnMsgBox(MsgBoxButtons.OK));
            // The result of that name with the highest No is taken as the one just learned, since
            // earlier tests may have learned under the same name.
            return _service.GetAiLearningResultInfos().Where(x => x.Key.Name == "AI1 load").OrderBy(x => x.Key.No).Last().Key;
        }

        [Fact]
        public void AiResult_ThresholdIsRecalculatedBy3SigmaOkMaxAndNgMinAndSaved()
        {
            var key = LearnRuns();
            var result = _service.GetAiLearningResult(key);
            Assert.True(result.Info.IsCompleted);
            var ok = result.Items.Where(x => result.Config.IsOkKey(x.Key)).Select(x => x.MaxY).ToList();
            var ng = result.Items.Where(x => result.Config.IsNgKey(x.Key)).Select(x => x.MaxY).ToList();
            Assert.Equal(5, ok.Count);
            Assert.True(ng.Single() > ok.Max(), "the spiked run is the most abnormal");
            var mean = ok.Average();
            // Population standard deviation (sum divided by n, not n − 1): the threshold expected
            // is the OK scores' mean plus three of them.
            var sigma3 = mean + 3 * Math.Sqrt(ok.Sum(x => (x - mean) * (x - mean)) / ok.Count);

            var thresholds = new List<double>();
            var saved = new List<double>();
            var seq = new ResultSeq();
            seq.Load(key);
            PluginsBUi.Run(() =>
            {
                using (var form = new ResultForm(seq))
                {
                    form.Show();
                    var page = PluginsBUi.All<ResultPage>(form).Single();
                    // Each click opens the method choice, answered in turn with index 0, 1 and 2;
                    // the assertions expect 3σ, OK max and NG min in that order.
                    for (var i = 0; i < 3; i++)
                    {
                        PluginsBUi.Find<Button>(page, "btnThresholdCalc").PerformClick();
                        thresholds.Add(seq.Result.AbnormalThreshold);
                    }
                    PluginsBUi.Find<Button>(page, "btnAbnormalThresholdSave").PerformClick();
                    // The save is polled on the server up to 100 times at 50 ms, about 5 s, with
                    // messages pumped between, until it holds the NG-min threshold.
                    for (var wait = 0; wait < 100 && Math.Abs(_service.GetAiLearningResult(key).AbnormalThreshold - ng.Single()) > 1e-9; wait++)
                    {
                        Application.DoEvents();
                        System.Threading.Thread.Sleep(50);
                    }
                    saved.Add(_service.GetAiLearningResult(key).AbnormalThreshold);
                }
            },
            ChooseThresholdCalc(0), ChooseThresholdCalc(1), ChooseThresholdCalc(2));

            Assert.Equal(sigma3, thresholds[0], 9);
            Assert.Equal(ok.Max(), thresholds[1], 9);
            Assert.Equal(ng.Single(), thresholds[2], 9);
            Assert.Equal(ng.Single(), saved.Single(), 9);
        }

        /// <summary>
        /// Selects the entry at the given index in the method-choice dialog and accepts it.
        /// </summary>
        static PluginsBUi.Step ChooseThresholdCalc(int index) => PluginsBUi.On<KmSelectForm<System.Action>>(f =>
        {
            PluginsBUi.All<ListBox>(f).Single().SelectedIndex = index;
            f.AcceptButton.PerformClick();
        });

        [Fact]
        public void AiResult_JudgesAboveTheThresholdAbnormalAndCountsTheConfusionMatrix()
        {
            // Threshold 4 against OK scores 1, 2, 5 and NG scores 4, 9: a score only counts as
            // abnormal above 4, so NG item x at exactly 4 is judged normal.
            var result = new LearningResult() { Info = new LearningResultInfo() { Key = new LearningResultKey("r", 1, "id") } };
            result.Config.OkItemKeys = new List<string>() { "a", "b", "c" };
            result.Config.NgItemKeys = new List<string>() { "x", "y" };
            foreach (var (k, v) in new[] { ("a", 1.0), ("b", 2.0), ("c", 5.0), ("x", 4.0), ("y", 9.0) }) result.Items.Add(new LearningItem() { Key = k, MaxY = v });
            result.AbnormalThreshold = 4;
            // The first argument picks OK or NG items and the second the normal or abnormal
            // judgement: a and b are OK and normal, c is OK and abnormal, x is NG and normal, y is
            // NG and abnormal.
            Assert.Equal(2, result.GetItemCount(true, true));
            Assert.Equal(1, result.GetItemCount(true, false));
            Assert.Equal(1, result.GetItemCount(false, true));
            Assert.Equal(1, result.GetItemCount(false, false));
            // 2 of the 3 OK items are normal, 66.7 %, and 1 of the 2 NG items is abnormal, 50 %.
            Assert.Equal(200 / 3.0, result.GetItemPer(true, true), 9);
            Assert.Equal(50, result.GetItemPer(false, false), 9);

            // A threshold beyond its range is brought back into it.
            result.AbnormalThreshold = -3;
            // Validate brings −3 up to 0.
            result.Validate();
            Assert.Equal(0, result.AbnormalThreshold);
            // Without NG items NG min keeps the threshold.
            result.Config.NgItemKeys.Clear();
            result.AbnormalThreshold = 7;
            // With no NG keys there is no NG minimum, so the threshold stays at 7.
            result.CalcAbnormalThresholdByNgMin();
            Assert.Equal(7, result.AbnormalThreshold);
        }

        [Fact]
        public void AutoLearning_KeepsTheMachinesSettingsAndTheServerLearnsItsRuns()
        {
            // Three normal runs and one spiked; later runs written by earlier tests share these
            // start times and folders.
            WriteRuns(3);
            var seq = new AutoLearningSeq();
            seq.SelectMc(Mc("AI1"));
            seq.Config.Enabled = true;
            seq.Config.DateMin = DateTime.Today.AddDays(-1);
            seq.Config.DateMax = DateTime.Today;
            seq.Config.TrendInfos = new List<CutResultTrendInfo>() { new CutResultTrendInfo(CutResultTrendType.MSPINDLE) { NameWithUnit = "MSPINDLE" } };
            seq.Learn();

            // A fresh sequence selecting AI1 must load the saved config back from the server.
            var again = new AutoLearningSeq();
            again.SelectMc(Mc("AI1"));
            Assert.Equal("AI1", again.Config.McId);
            Assert.Equal(CutResultTrendType.MSPINDLE, again.Config.TrendInfos.Single().TrendType);
            var info = _service.GetAiAutoLearningInfo("AI1");
            var result = _service.GetAiLearningResult(info.LastResultKey);
            Assert.True(result.Info.IsAutoCreated);
            Assert.True(result.Info.IsCompleted, result.Info.ErrorMessage);
            // At least the four runs written above; runs left by earlier tests at later start
            // times can add more.
            Assert.True(result.Items.Count >= 4);
        }

        [Fact]
        public void AutoLearning_OpensAMachineWithSavedSettingsAgain()
        {
            // AI1's automatic learning was set before, on its spindle load.
            WriteRuns(3);
            var saved = new AutoLearningSeq();
            saved.SelectMc(Mc("AI1"));
            saved.Config.Enabled = true;
            saved.Config.TrendInfos = new List<CutResultTrendInfo>() { new CutResultTrendInfo(CutResultTrendType.MSPINDLE) { NameWithUnit = "MSPINDLE" } };
            // The config is saved directly to the server, so the form has to read it from there.
            _service.SetAiAutoLearningConfig(saved.Config);

            var ticked = PluginsBUi.Run(() =>
            {
                PluginsBViewer.RunMenuItem(AiPlugin.AutoLearningMenuId);
                using (var form = PluginsBViewer.Window<AutoLearningForm>())
                {
                    // The machine picked, then on page by page to its trends.
                    var frame = PluginsBUi.All<NavigationFrame>(form).Single();
                    var mcs = PluginsBUi.All<ListBox>(frame.CurrentPage).Single();
                    mcs.SelectedItem = mcs.Items.Cast<MachineInfo>().Single(x => x.McId == "AI1");
                    // Next is pressed at most five times until the trend page shows, so a wizard
                    // that never reaches it ends the loop instead of clicking forever.
                    for (var i = 0; i < 5 && !(frame.CurrentPage is TrendTypesForAutoPage); i++) PluginsBUi.Find<Button>(frame.CurrentPage, "btnNext").PerformClick();
                    // The names of the trends ticked on that page, which should be the saved one.
                    return PluginsBUi.All<CheckedListBox>(frame.CurrentPage).Single().CheckedItems.Cast<object>().Select(x => x.ToString()).ToList();
                }
            });
            Assert.Equal(new[] { "MSPINDLE" }, ticked);
        }

        [Fact]
        public void LearningWizard_StartPageHeaderNamesTheStep1PagesOfItsSource()
        {
            var names = PluginsBUi.Run(() =>
            {
                var seq = new LearningSeq();
                seq.ClearConfig();
                seq.SearchConfig.SrcDataType = SrcDataType.KomMics;
                using (var page = new StartPage())
                using (var header = new PageHeader())
                {
                    // The page gets the sequence with its KomMics source before the header draws
                    // it; SubStepNames is read afterwards.
                    page.OnNavigating(seq);
                    header.Init(false);
                    header.Draw(page);
                    return page.SubStepNames;
                }
            });
            // The expected names are LearningPageBase resource strings at these indices, in this
            // order.
            Assert.Equal(new[] { 2, 4, 5, 6, 19, 15, 24, 8, 9 }.Select(n => AiPlugin.ResStr.Get("LearningPageBase", n)), names);
        }
        #endregion
    }
}
