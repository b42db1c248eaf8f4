/*
 * Drives the viewer's windows against the server that PluginServerFixture hosts, and checks what
 * they show. Each test first puts data in place, either as files under
 * PluginServerFixture.FileRoot (a machine's CutResult run folders named by their begin time, or
 * its Operation day files) or through server.Host.Service update calls made with the current login
 * key. It then opens a window, clicks its buttons or sets its controls, and asserts on grids,
 * chart series, written sheets, files or saved config. Most window work goes through
 * PluginsBUi.Run, with On steps that act on the dialogs the body opens. Tests that count rows use
 * machines of their own from NewMachine, so data written by other tests cannot change their
 * counts.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using GalleVio;
using GalleVio.AzureDb;
using GalleVio.AzureDb.SearchConditions;
using OfficeOpenXml;
using Ralvero.Common.Data;
using Ralvero.VALVARIO.KMLib;
using Ralvero.VALVARIO.KMLib.Controls;
using Ralvero.VALVARIO.KMLib.Enums;
using Ralvero.VALVARIO.KMLib.Mc;
using Ralvero.VALVARIO.KMLib.Work;
using Ralvero.VALVARIO.KMV;
using Ralvero.VALVARIO.KMV.Configs;
using Ralvero.VALVARIO.KMV.Controls;
using Ralvero.VALVARIO.KMV.DataSources;
using Ralvero.VALVARIO.KMV.Forms;
using Ralvero.VALVARIO.KMV.LoadResultForms;
using Ralvero.VALVARIO.KMLib.Forms;
using Steema.TeeChart.Styles;
using Steema.TeeChart.Tools;
using Ralvero.VALVARIO.KMV.DataShareFuncs;
using Ralvero.VALVARIO.KMV.DataShareFuncs.ShareConfigs;
using Ralvero.VALVARIO.KMV.LoadEqualizeFuncs;
using Xunit;

namespace Parts.Tests
{
    /// <summary>The viewer's apps that its menu opens, against the stand-in server's store.</summary>
    [Collection("Viewer")]
    public class ViewerJobsTests : IClassFixture<PluginServerFixture>
    {
        /// <summary>
        /// Gives each test direct access to the server's service, so data can be written there with
        /// Program.Service.LoginKey without going through the viewer.
        /// </summary>
        readonly PluginServerFixture server;

        /// <summary>
        /// xUnit builds a new instance for each test, so every test passes through this sign-in.
        /// Program.Init runs only while PluginMng is still null, which means once per process. An
        /// existing connection is logged out first, so each test starts from its own Login as USER1
        /// and not from a session left by an earlier test.
        /// </summary>
        public ViewerJobsTests(PluginServerFixture server)
        {
            this.server = server;
            if (Program.PluginMng == null) Program.Init(new string[0]);
            if (Program.Service.IsConnected) Program.Service.Logout();
            Program.Service.Login(PluginServerFixture.Address, new LoginArgs() { OperationUser = "USER1" }, "user1");
        }

        /// <summary>
        /// Walks the control tree depth first and yields each child before that child's own
        /// descendants; the root itself is never included. For a form holding a panel that holds a
        /// button, it yields the panel, then the button.
        /// </summary>
        static IEnumerable<Control> All(Control c) => c.Controls.Cast<Control>().SelectMany(x => new[] { x }.Concat(All(x)));

        [Fact]
        public void TheAlarmHistoryOfARunIsSearchedAndWrittenToExcel()
        {
            // A run of the machine left its alarms on the server (its cut-result folder).
            var begin = new DateTime(2026, 2, 3, 8, 0, 0);
            // The run folder is FileRoot/machine id/CutResult/begin time as yyyyMMddHHmmss. Every
            // test here that seeds a run uses this layout.
            var run = Path.Combine(PluginServerFixture.FileRoot, "MC001", "CutResult", begin.ToString("yyyyMMddHHmmss"));
            Directory.CreateDirectory(run);
            // A header row and two alarms: number 1001 from 08:00:12 to 08:00:20, and number 2002
            // from 08:05 to 08:06.
            File.WriteAllLines(Path.Combine(run, "alarm.csv"), new[] { "Begin,End,No,Message", "2026-02-03 08:00:12,2026-02-03 08:00:20,1001,Spindle overload", "2026-02-03 08:05:00,2026-02-03 08:06:00,2002,Door open" });

            // As the history search of the menu's alarm item: the condition, then the sheet of all found rows.
            var condition = new AlarmSearchCondition() { FromDate = begin.Date, ToDate = begin.Date, SortColumn = nameof(Alarm.AlarmStartDate), Acending = true };
            // The form is built directly, without the menu, and is never shown. Its search results
            // are read only through the sheet it writes.
            using (var frm = new HistoryDataSearchForm())
            {
                frm.ResetConditions();
                frm.InitTypeAndCondition(MessageType.Alarm, condition);
                frm.Init(false);
                var rows = new List<string[]>();
                // CreateExcelSheet hands over the filled sheet. The callback copies columns 1 to 5
                // of every row up to Dimension.End.Row, the last used row, as their displayed
                // text.
                frm.CreateExcelSheet(sheet =>
                {
                    for (var r = 1; r <= sheet.Dimension.End.Row; r++) rows.Add(Enumerable.Range(1, 5).Select(c => sheet.Cells[r, c].Text).ToArray());
                });

                // Three rows are expected: a heading row and one row for each alarm in alarm.csv.
                // The heading's fifth column is the message heading.
                Assert.Equal(3, rows.Count);
                Assert.Equal("Alarm content", rows[0][4]);
                // The times come back with slashes instead of dashes. The third column holds
                // MC001, which is not in alarm.csv, so it is taken from the run's folder path.
                Assert.Equal(new[] { "2026/02/03 08:00:12", "2026/02/03 08:00:20", "MC001", "1001", "Spindle overload" }, rows[1]);
                // Column 4 holds the alarm number, so the second alarm's row shows 2002.
                Assert.Equal("2002", rows[2][3]);
            }
        }

        /// <summary>
        /// Runs the menu with the main window made as Program.Main makes it; that is not shown (its start would sign in
        /// again), so the apps open as windows of their own.
        /// </summary>
        static T InMainWindow<T>(Func<MenuForm, T> body)
        {
            // Program.MainForm is set through reflection on its static property. The finally below
            // puts it back to null, so later tests see no main window even when the body throws.
            var mainForm = typeof(Program).GetProperty(nameof(Program.MainForm));
            using (var main = new MainForm() { IsMdiContainer = false })
            using (var menu = new MenuForm())
            {
                mainForm.SetValue(null, main);
                // The menu is built while main is already created, but before main is registered
                // as Program.MainForm.
                try { return body(menu); }
                finally { mainForm.SetValue(null, null); }
            }
        }

        /// <summary>Opens the history app of the type as its menu item does, and searches with its update button.</summary>
        static HistoryDataSearchForm SearchHistory(MenuForm menu, MessageType type)
        {
            // Single throws unless exactly one current menu item has this type's MenuId, so a
            // missing or duplicated item fails the test here.
            menu.CurrentMenus.Single(x => x.Identifier == type.MenuId()).Action();
            // Last picks the newest history window, so when two types are opened one after the
            // other, each call gets the window it just opened.
            var form = PluginsBUi.OpenForms().OfType<HistoryDataSearchForm>().Last();
            PluginsBUi.Find<Button>(form, "btnUpdate").PerformClick();
            // A visible pnlGrid is taken as the sign that the search has finished and the grid has
            // been filled.
            PluginsBUi.PumpUntil(() => PluginsBUi.Find<Panel>(form, "pnlGrid").Visible);
            return form;
        }

        [Fact]
        public void EachHistoryTypeOpensWithItsOwnColumns()
        {
            // The process-end history opened, then the alarm history: each shows all its own columns.
            var hidden = PluginsBUi.Run(() => InMainWindow(menu =>
            {
                using (var ends = SearchHistory(menu, MessageType.ProcessEnd))
                using (var alarms = SearchHistory(menu, MessageType.Alarm))
                {
                    // Collects the names of every hidden column in both grids. Any name found here
                    // means a column belonging to the other history type stayed hidden, or one was
                    // lost.
                    return new[] { ends, alarms }.SelectMany(x => PluginsBUi.Find<DataGridView>(x, "dgv").Columns.Cast<DataGridViewColumn>()).Where(x => x.Visible == false).Select(x => x.Name).ToArray();
                }
            }));
            Assert.Empty(hidden);
        }

        [Fact]
        public void TheStopInProgramHistoryDrawsItsPausesInItsGraph()
        {
            // MC001's logger sent a pause of today.
            server.Host.Service.UpdateDwhProcessPauses(Program.Service.LoginKey, new List<ProcessPause> { new ProcessPause() { McId = "MC001", StartDate = DateTime.Today, EndDate = DateTime.Today.AddMinutes(5), PauseTime = 5 } });

            // The result pairs the grid's row count with the point count of the first series in
            // the only TeeChart inside the only graph control.
            var (rows, points) = PluginsBUi.Run(() => InMainWindow(menu =>
            {
                using (var pauses = SearchHistory(menu, MessageType.InStop))
                {
                    var graph = PluginsBUi.All<HistoryDataSearchGraphCtrl>(pauses).Single();
                    return (PluginsBUi.Find<DataGridView>(pauses, "dgv").Rows.Count, PluginsBUi.All<Steema.TeeChart.TChart>(graph).Single().Series[0].Count);
                }
            }));
            // At least one row is needed, or the equality below would pass with an empty grid and
            // an empty chart. The equality then asks for exactly one drawn pause per listed row.
            Assert.NotEqual(0, rows);
            Assert.Equal(rows, points);
        }

        [Fact]
        public void ACancelledProcessEndSearchEndsWithoutABoxAndTheNextOneListsTheRows()
        {
            // Seeds one process end, so the second search after the cancel has a row to list.
            server.Host.Service.UpdateDwhProcessEnds(Program.Service.LoginKey, new List<ProcessEnd> { new ProcessEnd() { McId = "MC001", StartDate = DateTime.Today, EndDate = DateTime.Today.AddMinutes(5) } });
            // Reads the object held in KmsService's private _lock field. Entering its monitor
            // below is how the test holds the server back, keeping the first search in progress
            // long enough for its progress window to appear.
            var busy = typeof(KmsServer.KmsService).GetField("_lock", System.Reflection.BindingFlags.NonPublic | System.Reflection.BindingFlags.Instance).GetValue(server.Host.Service);
            var (boxed, rows) = PluginsBUi.Run(() => InMainWindow(menu =>
            {
                // Opens the process-end history through its menu item, but does not search through
                // SearchHistory, which would wait for the grid.
                menu.CurrentMenus.Single(x => x.Identifier == MessageType.ProcessEnd.MenuId()).Action();
                using (var form = PluginsBUi.OpenForms().OfType<HistoryDataSearchForm>().Last())
                {
                    // Update while the server is held back, then Cancel in the progress window.
                    System.Threading.Monitor.Enter(busy);
                    PluginsBUi.Find<Button>(form, "btnUpdate").PerformClick();
                    // The progress window and the message box are found by type name alone. The
                    // progress window's only button is taken as its Cancel button.
                    PluginsBUi.PumpUntil(() => PluginsBUi.OpenForms().Any(x => x.GetType().Name == "SkinProgressForm"));
                    PluginsBUi.All<Button>(PluginsBUi.OpenForms().Single(x => x.GetType().Name == "SkinProgressForm")).Single().PerformClick();
                    // The monitor is released on the thread that entered it, so the held-back call
                    // can finish once the search has been cancelled.
                    System.Threading.Monitor.Exit(busy);
                    // Handles window messages briefly, so that any box the cancelled search would
                    // raise has time to appear before the check on the next line.
                    PluginsBUi.Pump(50);
                    var box = PluginsBUi.OpenForms().Any(x => x.GetType().Name == "MsgBoxForm");
                    // A second search on the same window must still work after the cancel. It
                    // waits until the grid has rows.
                    PluginsBUi.Find<Button>(form, "btnUpdate").PerformClick();
                    PluginsBUi.PumpUntil(() => PluginsBUi.Find<DataGridView>(form, "dgv").Rows.Count > 0);
                    return (box, PluginsBUi.Find<DataGridView>(form, "dgv").Rows.Count);
                }
            }));
            Assert.False(boxed);
            Assert.NotEqual(0, rows);
        }

        [Fact]
        public void TheRowMenuShowsTheProcessDataOfTheRun()
        {
            // The run of a process end left its trends and program on the server (its cut-result folder).
            var begin = new DateTime(2026, 2, 4, 8, 0, 0);
            // Same run-folder layout as the alarm test, here for the run's trends and program.
            var run = Path.Combine(PluginServerFixture.FileRoot, "MC001", "CutResult", begin.ToString("yyyyMMddHHmmss"));
            Directory.CreateDirectory(run);
            // Four samples one second apart. BlockNo = 1 + i/2 gives 1, 1, 2, 2, and ModalF = 500
            // + 300·(i/2) gives 500, 500, 800, 800. ModalS stays at 1000.
            File.WriteAllLines(Path.Combine(run, "trend.csv"), new[] { "Date,Path,PrgName,BlockNo,ModalF,ModalS" }
                .Concat(Enumerable.Range(0, 4).Select(i => $"{begin.AddSeconds(i):yyyy-MM-dd HH:mm:ss.fff},0,O1000,{1 + i / 2},{500 + 300 * (i / 2)},1000")));
            // The program named in the trend's PrgName column, stored in the run folder as
            // O1000.nc.
            File.WriteAllLines(Path.Combine(run, "O1000.nc"), new[] { "O1000", "T1 M6", "G01 X10. F500 S1000", "T2 M6", "G01 X20. F800", "M30" });

            // As the row menu's "show the process data" on a process end of MC001 (HistoryDataMenu.McInfo, DisplayCutResult).
            var mc = Program.Service.GetMcInfo("MC001").ToMachineInfo();
            // The load-result config starts as a copy of Program.Config.LoadResultConfig, and only
            // its target machine is changed to MC001.
            var loadResult = new LoadResult();
            ((ConfigBase)loadResult.Config).CopyFrom(Program.Config.LoadResultConfig);
            loadResult.Config.TargetMc = mc;
            // Shows the run that began at begin for MC001. The window it opens is looked up
            // afterwards among the open forms.
            new CutResult(loadResult).Show(begin, -1, mc.McId, -1, -1);

            // SingleOrDefault turns a missing window into null, so the NotNull check reports it.
            // More than one CutResultForm still throws.
            using (var form = PluginsBUi.OpenForms().OfType<CutResultForm>().SingleOrDefault())
            {
                Assert.NotNull(form);
                // The title must carry the machine's name and the run's begin time to the minute.
                Assert.Contains(mc.Name + " 2026/02/04 08:00", form.Text);
                var prg = All(form).OfType<PrgCodeViewCtrl>().First();
                Assert.Equal(begin, prg.Result.BeginDate);
                // The ModalF trend must match the CSV column traced above: 500, 500, 800, 800.
                Assert.Equal(new float[] { 500, 500, 800, 800 }, prg.Path.Trends[CutResultTrendType.ModalF]);
            }
        }

        [Fact]
        public void TheRowMenuOfAChipChangeShowsTheRunItHappenedIn()
        {
            // A machine's runs began at 8 and at 10 o'clock (their cut-result folders); its chips were changed at 11, in the later run.
            var mc = NewMachine("MC121");
            // Both runs and the change fall on this one day: runs at 8:00 and 10:00, the change at
            // 11:00.
            var day = new DateTime(2026, 3, 10);
            foreach (var begin in new[] { day.AddHours(8), day.AddHours(10) })
            {
                var run = Path.Combine(PluginServerFixture.FileRoot, mc.McId, "CutResult", begin.ToString("yyyyMMddHHmmss"));
                Directory.CreateDirectory(run);
                // Both runs share the same trend shape, so only the folder name, their begin time,
                // tells them apart.
                File.WriteAllLines(Path.Combine(run, "trend.csv"), new[] { "Date,Path,PrgName,BlockNo,ModalF,ModalS" }
                    .Concat(Enumerable.Range(0, 4).Select(i => $"{begin.AddSeconds(i):yyyy-MM-dd HH:mm:ss.fff},0,O1000,1,500,1000")));
            }

            var shown = PluginsBUi.Run(() =>
            {
                // The chip-change history's row menu on the change: its "show the process data" item.
                var menu = new HistoryDataMenu { TargetMessage = MessageType.CuttingChipsChange, TargetValue = new Ralvero.VALVARIO.KMVL.DataColumns.CuttingChipsChangeColumns { McId = mc.McId, Date = day.AddHours(11), ProgramName = "O1000" } };
                // MessageActions is private. It is called through reflection with the row's
                // message type, as the row menu builds its items.
                var flags = System.Reflection.BindingFlags.NonPublic | System.Reflection.BindingFlags.Instance;
                // Single requires that the chip-change type offers exactly one action.
                var items = (IEnumerable<KmSelectFormItem<Action>>)typeof(HistoryDataMenu).GetMethod("MessageActions", flags).Invoke(menu, new object[] { MessageType.CuttingChipsChange });
                items.Single().Value();
                using (var form = PluginsBUi.OpenForms().OfType<CutResultForm>().SingleOrDefault())
                {
                    // An empty title when no window opened makes the Contains check fail and show
                    // what was found.
                    return form?.Text ?? "";
                }
            });
            // For a change at 11:00, the 10:00 run is expected and not the 8:00 one, so the window
            // title carries 10:00.
            Assert.Contains(mc.Name + " 2026/03/10 10:00", shown);
        }

        [Fact]
        public void TheSpectrumScaleDialogKeepsATimeThatIsOnlyClickedInto()
        {
            // The 3D spectrum's time axis is set to 00:01:00 to 01:30:45.5 (stored as the digits, HHMMSS.fff).
            var fft = Program.EditedConfig.CutResultGraphFftConfig;
            // Two separate reads: saved keeps the current items for the finally, and items is
            // changed and applied.
            var saved = fft.Get3dConfigItems();
            var items = fft.Get3dConfigItems();
            // Index 2 is the time axis. Turning auto scale off makes the minimum and maximum below
            // take effect.
            items[2].IsAutoScale = false;
            // 100 and 13045.5 are the stored digits for 00:01:00 and 01:30:45.5, following the
            // existing HHMMSS.fff rule.
            items[2].Minimum = 100;
            items[2].Maximum = 13045.5;
            fft.ApplyConfigItems(items);
            // The config is shared through Program.EditedConfig, so the finally restores it
            // whether or not the assertion holds.
            try
            {
                // As the cut-result window's edit button on the 3D spectrum: the time's upper end clicked into and left, then OK.
                PluginsBUi.Run(() => new CutAccFft3DGraphs().EditSetting(), PluginsBUi.On<SelectFftGraphScaleForm>(dlg =>
                {
                    var grid = PluginsBUi.Find<DataGridView>(dlg, "dgv");
                    // Makes the maximum cell of row 2 current, then begins and ends an edit
                    // without typing anything. Only the conversion the dialog does on entering and
                    // leaving the cell is exercised.
                    grid.CurrentCell = grid["clmScaleMax", 2];
                    grid.BeginEdit(true);
                    grid.EndEdit();
                    PluginsBUi.Find<Button>(dlg, "btnOk").PerformClick();
                }));
                // Both ends must still be 100 and 13045.5 after OK, read back from the config.
                Assert.Equal(new[] { 100.0, 13045.5 }, new[] { fft.Get3dConfigItems()[2].Minimum, fft.Get3dConfigItems()[2].Maximum });
            }
            finally
            {
                fft.ApplyConfigItems(saved);
            }
        }

        [Fact]
        public void TheMachineInformationListsTheProcessEndsOfThisMonth()
        {
            var now = DateTime.Now;
            // Two process ends, beginning 30 and 60 minutes before now and lasting 20 minutes
            // each, so they end 10 and 40 minutes before now.
            var ends = new[] { 1, 2 }.Select(i => new ProcessEnd() { McId = "MC001", StartDate = now.AddMinutes(-30 * i), EndDate = now.AddMinutes(-30 * i + 20) }).ToList();
            server.Host.Service.UpdateDwhProcessEnds(Program.Service.LoginKey, ends);

            // This window is shown directly, without PluginsBUi.Run, so its messages are handled
            // by the loop below.
            using (var form = new McInfoViewForm())
            {
                form.Show();
                var view = All(form).OfType<McInfoView>().Single();
                // Asks the view to draw MC001 only, so the sheet's second row is that machine.
                view.DrawMcInfos(new List<string> { "MC001" });
                using (var package = new ExcelPackage())
                {
                    var sheet = package.Workbook.Worksheets.Add("Machines");
                    // The list and its counts are drawn when the window's messages are handled.
                    for (var i = 0; i < 100 && (view.WriteWorksheet(sheet) == false || sheet.Cells[2, 8].Text == ""); i++)
                    {
                        // Up to 100 passes of 100 ms, about 10 s. Each pass stops once the sheet
                        // is written and column 8 of row 2 is filled.
                        Application.DoEvents();
                        System.Threading.Thread.Sleep(100);
                    }
                    // Row 1 is taken as the heading row, so MC001's row is row 2.
                    Assert.Equal("MC001", sheet.Cells[2, 1].Text);
                    // The count is computed rather than fixed at 2, because close to the start of
                    // a month an end can fall in the previous month. At 00:20 on the 1st, the end
                    // 10 minutes ago counts and the one 40 minutes ago does not, so 1 is expected.
                    Assert.Equal(ends.Count(x => x.EndDate.Month == now.Month).ToString(), sheet.Cells[2, 8].Text);
                }
            }
        }

        [Fact]
        public void APinEditorWhoseSessionTheServerEndedSaysSo()
        {
            // The machine is read before the next line ends the session on the server.
            var mc = Program.DbManager.GetMcList(true).Single(x => x.McId == "MC001");
            // The session is ended on the server side only. The client still holds its LoginKey,
            // so the editor's first call meets an ended session.
            server.Host.Service.Logout(Program.Service.LoginKey);
            // Collects the text of each message box that the OnMsgBox step answers with OK.
            var told = new List<string>();
            // Mono hands every window thread's awaits to the thread that first made such a context: this test's thread takes them meanwhile.
            var poster = typeof(WindowsFormsSynchronizationContext).GetField("invoke_control", System.Reflection.BindingFlags.NonPublic | System.Reflection.BindingFlags.Static);
            // Keeps the field's current value for the finally. When the field does not exist,
            // poster is null and every use of it is skipped.
            var before = poster?.GetValue(null);
            // As the machine information's "edit the pin" opens it.
            PluginsBUi.Run(() =>
                {
                    // The control is created on the thread that runs the body, so posts sent
                    // through it are handled by that thread's message loop.
                    var control = new Control();
                    control.CreateControl();
                    poster?.SetValue(null, control);
                    // The finally puts the old value back even when Show throws, so later tests
                    // find the field as they left it.
                    try { new McPositionEditSeq(mc, 10).Show(null); }
                    finally { poster?.SetValue(null, before); }
                },
                PluginsBUi.OnMsgBox(Ralvero.Common.UI.MsgBoxButtons.OK, told),
                PluginsBUi.On<McPositionEditForm>(f => PluginsBUi.Find<Button>(f, "btnCancel").PerformClick()));
            // Exactly one box is expected, telling about the ended session. The edit window itself
            // is closed with Cancel by the last step.
            Assert.Single(told);
        }

        /// <summary>Handles the window messages until the condition holds (at most 20 s).</summary>
        static void WaitFor(Func<bool> done)
        {
            // The condition is checked before each pass, so it returns at once when the condition
            // already holds. After 200 passes of 100 ms, it returns without error and leaves the
            // caller's assertions to fail.
            for (var i = 0; i < 200 && done() == false; i++)
            {
                Application.DoEvents();
                System.Threading.Thread.Sleep(100);
            }
        }

        /// <summary>A machine of the test's own, as the data manager reads it (so that its runs count in no other test's machine).</summary>
        MachineInfo NewMachine(string mcId)
        {
            // Registers the machine on the server under mcId, named "Machining centre " plus the
            // id, with the Mc major type. Each test passes an id that no other test uses.
            server.Host.Service.UpdateMcList(Program.Service.LoginKey, new List<MachineInfoKey>() { new MachineInfoKey() { McId = mcId, Name = "Machining centre " + mcId, MajorType = MachineMajorType.Mc } });
            // Reads the list back with GetMcList(true), so the returned MachineInfo is the data
            // manager's own object. Single throws if the machine is missing.
            return Program.DbManager.GetMcList(true).Single(x => x.McId == mcId);
        }

        [Fact]
        public void CuttingForceStabilisationReadsTheRunPickedInItsSearch()
        {
            // A run of a machine left its spindle load, feed and program on the server, and its logger sent the process end.
            var mc = NewMachine("MC101");
            // The run began yesterday at 9:00, so it lies within a search of recent runs.
            var begin = DateTime.Today.AddDays(-1).AddHours(9);
            var run = Path.Combine(PluginServerFixture.FileRoot, mc.McId, "CutResult", begin.ToString("yyyyMMddHHmmss"));
            Directory.CreateDirectory(run);
            // Six whole-second samples. BlockNo = 2 + i/3 gives 2, 2, 2, 3, 3, 3, and MSPINDLE =
            // 20 + 10·i gives 20 to 70. The feed stays at 500.
            File.WriteAllLines(Path.Combine(run, "trend.csv"), new[] { "Date,Path,PrgName,BlockNo,ModalF,MSPINDLE" }
                .Concat(Enumerable.Range(0, 6).Select(i => $"{begin.AddSeconds(i):yyyy-MM-dd HH:mm:ss},0,O2000,{2 + i / 3},500,{20 + 10 * i}")));
            File.WriteAllLines(Path.Combine(run, "O2000.nc"), new[] { "O2000", "T1 M6", "G01 X10. F500", "G01 X20.", "M30" });
            // The process end spans the run's five seconds, which is what the search dialog lists
            // as the run.
            server.Host.Service.UpdateDwhProcessEnds(Program.Service.LoginKey, new List<ProcessEnd> { new ProcessEnd() { McId = mc.McId, StartDate = begin, EndDate = begin.AddSeconds(5), ProcessName = "OP20" } });

            // As the menu opens it: the window with its search, the machine and run picked in the search dialog.
            LoadEqualizeForm form = null;
            // The form is assigned inside the body so the test can still reach it after Run
            // returns. PickRun answers the search dialog that btnSearch opens.
            PluginsBUi.Run(() =>
                {
                    form = new LoadEqualizeForm() { SearchEnabled = true };
                    Program.AddChildForm(form);
                    PluginsBUi.Find<Button>(form, "btnSearch").PerformClick();
                },
                PickRun(mc, begin));
            // The form is disposed only after every assertion, including those made on its
            // condition tab.
            using (form)
            {
                Assert.False(form.Result.IsNull);
                // The spindle load must be read unchanged from the CSV: 20, 30, 40, 50, 60, 70.
                Assert.Equal(new float[] { 20, 30, 40, 50, 60, 70 }, form.Result.PathResults[0].GetTrend(CutResultTrendType.MSPINDLE));
                Assert.Contains("O2000", form.Result.PrgCodes[0].Keys);
                Assert.Contains(form.DisplayGraphItems, x => x.TrendInfo.TrendType == CutResultTrendType.MSPINDLE);
                // The calculate button is expected to be enabled once a run has been read.
                Assert.True(PluginsBUi.Find<Button>(form, "btnCalcPg").Enabled);
                // Its condition tab draws the run's load picked as the target.
                var condition = All(form).OfType<LoadEqualizeConditionsCtrl>().Single();
                // Picking the spindle load as the target makes the condition tab's graph draw that
                // trend.
                var targets = TargetLoads(condition);
                targets.SelectedItem = targets.Items.Cast<CutResultTrendInfo>().Single(x => x.TrendType == CutResultTrendType.MSPINDLE);
                var load = condition.GetGraph().Graph.Series[0];
                // The graph's first series must hold the same six loads as the run.
                Assert.Equal(new[] { 20.0, 30, 40, 50, 60, 70 }, Enumerable.Range(0, load.Count).Select(i => load.YValues[i]));
            }
        }

        /// <summary>The run search dialog's answer: the machine, its search, the run that began at begin.</summary>
        static PluginsBUi.Step PickRun(MachineInfo mc, DateTime begin) => PluginsBUi.On<CutResultSearchForm>(dlg =>
        {
            // The dialog's only ComboBox lists the machines. The index of mc is picked by id, not
            // by name.
            var mcs = PluginsBUi.All<ComboBox>(dlg).Single();
            mcs.SelectedIndex = mcs.Items.Cast<MachineInfo>().ToList().FindIndex(x => x.McId == mc.McId);
            // The search button is found by its resource text, string 2 of CutResultSearchForm,
            // because the dialog has other buttons.
            PluginsBUi.All<Button>(dlg).Single(x => x.Text == Program.ResStr.Get(nameof(CutResultSearchForm), 2)).PerformClick();
            var ends = PluginsBUi.All<ListBox>(dlg).Single();
            // Runs are matched by a list entry that starts with the begin time to the second. If
            // none matches, FindIndex gives -1, which leaves nothing selected.
            ends.SelectedIndex = ends.Items.Cast<object>().ToList().FindIndex(x => x.ToString().StartsWith(begin.ToString("yyyy/MM/dd HH:mm:ss")));
            ((Button)dlg.AcceptButton).PerformClick();
        });

        /// <summary>The condition tab's target-load choice.</summary>
        static ComboBox TargetLoads(LoadEqualizeConditionsCtrl condition) => All(condition).OfType<ComboBox>().Single(x => x.Items.Count > 0 && x.Items[0] is CutResultTrendInfo);

        /// <summary>A run of the machine (spindle load and feed F500 in blocks 2 and 3 of O3000) and its process end.</summary>
        DateTime NewRun(MachineInfo mc)
        {
            // Yesterday at 10:00, an hour after the run of
            // CuttingForceStabilisationReadsTheRunPickedInItsSearch, but on machines of its own.
            var begin = DateTime.Today.AddDays(-1).AddHours(10);
            var run = Path.Combine(PluginServerFixture.FileRoot, mc.McId, "CutResult", begin.ToString("yyyyMMddHHmmss"));
            Directory.CreateDirectory(run);
            // Loads 30, 40, 30, 40 fall in block 2 (samples 0 to 3), and 80, 80 fall in block 3
            // (samples 4 and 5). All samples run at F500, one second apart.
            File.WriteAllLines(Path.Combine(run, "trend.csv"), new[] { "Date,Path,PrgName,BlockNo,ModalF,MSPINDLE" }
                .Concat(new[] { 30, 40, 30, 40, 80, 80 }.Select((x, i) => $"{begin.AddSeconds(i):yyyy-MM-dd HH:mm:ss},0,O3000,{(i < 4 ? 2 : 3)},500,{x}")));
            File.WriteAllLines(Path.Combine(run, "O3000.nc"), new[] { "O3000", "T1 M6", "G01 X10. F500", "G01 X20.", "M30" });
            // A process end spanning the five seconds, so the run search lists the run.
            server.Host.Service.UpdateDwhProcessEnds(Program.Service.LoginKey, new List<ProcessEnd> { new ProcessEnd() { McId = mc.McId, StartDate = begin, EndDate = begin.AddSeconds(5), ProcessName = "OP30" } });
            return begin;
        }

        [Fact]
        public void CuttingForceStabilisationDrawsTheLoadAfterWithTheNewFeeds()
        {
            // Each cutting-force test uses a machine of its own, so each search dialog lists only
            // that test's single run.
            var mc = NewMachine("MC103");
            var begin = NewRun(mc);

            // As the menu opens it: the run picked in the search dialog, the spindle load as the target, block 2 selected, "calculate".
            LoadEqualizeForm form = null;
            // All steps run in one body: search (answered by PickRun), target load, block 2 of
            // O3000, then calculate.
            PluginsBUi.Run(() =>
                {
                    form = new LoadEqualizeForm() { SearchEnabled = true };
                    Program.AddChildForm(form);
                    PluginsBUi.Find<Button>(form, "btnSearch").PerformClick();
                    var condition = All(form).OfType<LoadEqualizeConditionsCtrl>().Single();
                    var targets = TargetLoads(condition);
                    targets.SelectedItem = targets.Items.Cast<CutResultTrendInfo>().Single(x => x.TrendType == CutResultTrendType.MSPINDLE);
                    // Only block 2 is selected, so only its feed is changed. Block 3, already at
                    // the target 80, keeps its time.
                    condition.GetPrgCtrl().SelectBlocks("O3000", new[] { 2 });
                    PluginsBUi.Find<Button>(form, "btnCalcPg").PerformClick();
                },
                PickRun(mc, begin));
            using (form)
            {
                // Block 2 runs at F1000 (its peak 40 of the target 80, twice the feed at most): its load doubles in half the time.
                var graph = PluginsBUi.Find<Ralvero.Common.UI.TChartEx>(PluginsBUi.Find<LoadEqualizeResultCtrl>(form, "ctrlResult"), "graph");
                // Series 0 is the load before and series 1 the load after the new feeds.
                var (before, after) = (graph.Series[0], graph.Series[1]);
                // The expected loads after the new feeds are 60, 60, 80, 80.
                Assert.Equal(new[] { 60.0, 60, 80, 80 }, Enumerable.Range(0, after.Count).Select(i => after.YValues[i]));
                // X values are in minutes. Before, the last sample is at 5 s, which is 5/60. Block
                // 2's four seconds shrink to two, so every later sample moves 2 s earlier and the
                // last one lands at 3 s, which is 3/60.
                Assert.Equal(new[] { 3.0 / 60, 5.0 / 60 }, new[] { after.XValues[after.Count - 1], before.XValues[before.Count - 1] });
            }
        }

        [Fact]
        public void ACuttingForceShortcutReopensWithItsTargetLoadLinesAndResult()
        {
            var mc = NewMachine("MC104");
            var begin = NewRun(mc);
            // A GUID in the file name keeps parallel or repeated runs from sharing one shortcut
            // file.
            var path = Path.Combine(Path.GetTempPath(), "equalize_" + Guid.NewGuid().ToString("N") + ".komv");
            // Calculated is true, so reopening is expected to show a result and not only the
            // conditions.
            var saved = new LoadEqualizeShareConfig() { McId = mc.McId, BeginDate = begin, Calculated = true };
            saved.LoadEqConfitionConfigs.Add(new LoadEqualizeConditionsConfig() { TargetLoad = new CutResultTrendInfo(CutResultTrendType.MSPINDLE) });
            // A span of block 2 of O3000 covering the run's first three seconds.
            saved.TabPrgSpans.Add(new List<PrgSpan> { new PrgSpan() { PrgName = "O3000", BlockNo = 2, BeginDate = begin, EndDate = begin.AddSeconds(3) } });
            saved.WriteShareFile(path);

            // As the menu's "open a shortcut file".
            var (target, lines, programs) = PluginsBUi.Run(() =>
            {
                // Opens the form from the shortcut file, as the menu's open action does. The form
                // is then found as the single open LoadEqualizeForm.
                ShareFileMng.OpenForm(path);
                using (var form = PluginsBUi.OpenForms().OfType<LoadEqualizeForm>().Single())
                {
                    var condition = All(form).OfType<LoadEqualizeConditionsCtrl>().Single();
                    var targets = TargetLoads(condition);
                    // CurrentResult?. yields null when no result was calculated, and then the
                    // programs assertion fails.
                    return (((CutResultTrendInfo)targets.SelectedItem).TrendType, condition.GetPrgCtrl().SelectedSpans.Select(x => x.BlockNo).ToList(),
                        PluginsBUi.Find<LoadEqualizeResultCtrl>(form, "ctrlResult").CurrentResult?.Prg.Keys.ToList());
                }
            });
            Assert.Equal(CutResultTrendType.MSPINDLE, target);
            // The reopened program control must have exactly block 2 selected, as saved.
            Assert.Equal(new[] { 2 }, lines);
            Assert.Equal(new[] { "O3000" }, programs);
        }

        [Fact]
        public void ExportingAllProcessDataNamesTheFilesAfterTheMachine()
        {
            var mc = NewMachine("MC105");
            var begin = NewRun(mc);
            // The expected name is built from the machine's name, the run's begin time as
            // yyyyMMdd_HHmmss, and Path1.
            var file = Path.Combine(Program.DocPath, $"CutResult_{mc.Name}_{begin:yyyyMMdd_HHmmss}_Path1.xlsx");
            // Removes any file left by an earlier run, so the Exists check below can only pass for
            // a file written by this export.
            File.Delete(file);

            // The process-end history with the machine's condition, then its "export all process data" button.
            PluginsBUi.Run(() =>
                {
                    using (var form = new HistoryDataSearchForm())
                    {
                        form.ResetConditions();
                        // The condition is limited to this test's machine and the run's day, so
                        // the export covers only the run made by NewRun.
                        form.InitTypeAndCondition(MessageType.ProcessEnd, new ProcessEndSearchCondition() { FromDate = begin.Date, ToDate = begin.Date, McIdFilterEnabled = true, SelectedMcIdList = new List<string> { mc.McId } });
                        form.Init(false);
                        Program.AddChildForm(form);
                        var export = PluginsBUi.Find<Button>(form, "btnAllProcessDataExport");
                        // It searches as it opens, its progress window holding all other windows: the list first, as a user sees it.
                        WaitFor(() => PluginsBUi.Find<Panel>(form, "pnlGrid").Visible && export.CanSelect);
                        export.PerformClick();
                    }
                },
                PluginsBUi.On<BatchOutputCutResultForm>(dlg => PluginsBUi.Find<Button>(dlg, "btnOk").PerformClick()));
            // The path is passed as the failure message, so a failing run shows the name that was
            // expected.
            Assert.True(File.Exists(file), file);
        }

        [Fact]
        public void BottleneckSearchOffersThePartsNumbersAndDrawsTheCycleTimesOfTheirProcesses()
        {
            // The logger of a machine sent the process ends of two processes of a part.
            var mc = NewMachine("MC102");
            // Two days ago at 8:00. The three ends begin an hour apart and last two minutes each.
            var day = DateTime.Today.AddDays(-2).AddHours(8);
            // Cycle times of 60 and 80 for OP10 and 120 for OP30, all for part P-100 named
            // Bracket.
            server.Host.Service.UpdateDwhProcessEnds(Program.Service.LoginKey, new[] { ("OP10", 60.0), ("OP10", 80.0), ("OP30", 120.0) }
                .Select((x, i) => new ProcessEnd() { McId = mc.McId, StartDate = day.AddHours(i), EndDate = day.AddHours(i).AddMinutes(2), WorkPartsNo = "P-100", WorkPartsName = "Bracket", ProcessName = x.Item1, CycleTime = x.Item2 }).ToList());

            // As the menu opens it (MenuNeckProcessConfig.Show, without a main window to look in first): all machines, the part
            // picked in its dialog, then the graph.
            NeckProcessSearchForm form = null;
            PluginsBUi.Run(() =>
                {
                    // Without a main window, the form is found among all open forms.
                    // ShowBottleneckSearch returns once its machines have been read.
                    form = ShowBottleneckSearch(() => PluginsBUi.OpenForms().OfType<NeckProcessSearchForm>().Single());
                    // Unticking chkNcSearch searches all machines. That is why this test needs a
                    // machine of its own, or other machines' ends for P-100 would add to the
                    // counts.
                    PluginsBUi.Find<CheckBox>(form, "chkNcSearch").Checked = false;
                    // Opens the part-number dialog, which PickBracket answers.
                    PluginsBUi.Find<Button>(form, "btnWorkPartsNoList").PerformClick();
                    PluginsBUi.Find<Button>(form, "btnRefleshGraph").PerformClick();
                    // Waits for three grid rows, one for each process end seeded above.
                    WaitFor(() => PluginsBUi.Find<DataGridView>(form, "dgvCuttingCondition").Rows.Count == 3);
                },
                PickBracket());
            using (form)
            {
                Assert.Equal("P-100", form.NeckProcessSearchConfig.TargetPartsNo);
                var bars = PluginsBUi.Find<Ralvero.Common.UI.TChartEx>(form, "graph").Series[0];
                // One bar per process: 70 matches the mean of OP10's 60 and 80, and 120 is OP30's
                // single time.
                Assert.Equal(new[] { 70.0, 120.0 }, Enumerable.Range(0, bars.Count).Select(i => bars.YValues[i]));
                Assert.Equal(3, PluginsBUi.Find<DataGridView>(form, "dgvCuttingCondition").Rows.Count);
            }
        }

        /// <summary>Opens the bottleneck search as the menu does; it reads its machines disabled, then shows its settings.</summary>
        static NeckProcessSearchForm ShowBottleneckSearch(Func<NeckProcessSearchForm> opened)
        {
            // Opens the search with the menu's shared config, the same way the menu opens it.
            NeckProcessSearchConfigMixIn.Show(Program.MenuNeckProcessConfig, true);
            var form = opened();
            var enabledChanges = 0;
            // The handler is attached only after the form is found. Changes made before that are
            // not counted, and WaitFor then gives up after 20 s.
            form.EnabledChanged += (_, _) => enabledChanges++;
            // Two changes are awaited: disabled while the machines are read, then enabled again.
            WaitFor(() => enabledChanges >= 2);
            return form;
        }

        /// <summary>The part-number dialog's answer: the bracket P-100.</summary>
        static PluginsBUi.Step PickBracket() => PluginsBUi.On<PartsNumAddForm>(dlg =>
        {
            var parts = PluginsBUi.All<CheckedListBox>(dlg).Single();
            // The entry reads the part number and name with two spaces between them. A missing
            // entry gives -1, and SetItemChecked throws on that index.
            parts.SetItemChecked(parts.Items.Cast<object>().ToList().FindIndex(x => x.ToString() == "P-100  Bracket"), true);
            ((Button)dlg.AcceptButton).PerformClick();
        });

        [Fact]
        public void BottleneckSearchKeepsToTheMachinesPickedWithItsMachineButton()
        {
            // The loggers of three machines sent the process ends of a part, three weeks ago.
            var mcs = new[] { "MC111", "MC112", "MC113" }.Select(NewMachine).ToList();
            // Twenty days ago, outside a default recent period. The test therefore sets the period
            // itself below.
            var day = DateTime.Today.AddDays(-20).AddHours(8);
            // One end per machine, with cycle times 60, 70 and 80 for MC111, MC112 and MC113.
            server.Host.Service.UpdateDwhProcessEnds(Program.Service.LoginKey, mcs.Select((mc, i) => new ProcessEnd() { McId = mc.McId, StartDate = day.AddHours(i), EndDate = day.AddHours(i).AddMinutes(2), WorkPartsNo = "P-100", WorkPartsName = "Bracket", ProcessName = "OP10", CycleTime = 60 + 10 * i }).ToList());

            // In the main window (its sign-in dialog cancelled) as the menu opens it: "Machines" ticked, two machines picked
            // with its machine button (made on the window's thread, else Mono never draws it), the period, the part, the graph.
            var mainForm = typeof(Program).GetProperty(nameof(Program.MainForm));
            var menuConfig = new NeckProcessSearchConfig();
            // A copy of the menu's shared config, put back in the finally because the form works
            // on it during this test.
            menuConfig.CopyFrom(Program.MenuNeckProcessConfig);
            try
            {
                var (ownThread, picked, bars, rows) = PluginsBUi.Run(() =>
                    {
                        using (var main = new MainForm())
                        {
                            mainForm.SetValue(null, main);
                            // Showing the main window opens its sign-in dialog, which the
                            // LoginForm step closes.
                            main.Show();
                            // Here the form is found among the main window's MDI children, not
                            // among all open forms.
                            var form = ShowBottleneckSearch(() => main.GetMdiChild<NeckProcessSearchForm>());
                            PluginsBUi.Find<CheckBox>(form, "chkNcSearch").Checked = true;
                            var mcButton = PluginsBUi.Find<Button>(form, "btnMcSelect");
                            // Records whether the machine button is visible and belongs to this
                            // thread, before clicking it.
                            var own = mcButton.Visible && mcButton.InvokeRequired == false;
                            mcButton.PerformClick();
                            // The period runs from the day before to the day after the seeded day.
                            PluginsBUi.Find<DateTimePicker>(form, "dtpStart").Value = day.Date.AddDays(-1);
                            PluginsBUi.Find<DateTimePicker>(form, "dtpEnd").Value = day.Date.AddDays(1);
                            PluginsBUi.Find<Button>(form, "btnWorkPartsNoList").PerformClick();
                            PluginsBUi.Find<Button>(form, "btnRefleshGraph").PerformClick();
                            var grid = PluginsBUi.Find<DataGridView>(form, "dgvCuttingCondition");
                            // Two rows are expected, one for each picked machine. MC112's end must
                            // be left out.
                            WaitFor(() => grid.Rows.Count == 2);
                            var series = PluginsBUi.Find<Ralvero.Common.UI.TChartEx>(form, "graph").Series[0];
                            // The picked machines' ids, sorted so the comparison does not depend
                            // on their order.
                            return (own, form.NeckProcessSearchConfig.TargetMc.Select(x => x.McId).OrderBy(x => x).ToList(),
                                Enumerable.Range(0, series.Count).Select(i => series.YValues[i]).ToList(), grid.Rows.Count);
                        }
                    },
                    PluginsBUi.On<LoginForm>(f => f.Close()),
                    PluginsBUi.On<KmListSelectForm<MachineInfo>>(dlg =>
                    {
                        var list = PluginsBUi.All<CheckedListBox>(dlg).Single();
                        // Ticks only the names of MC111 and MC113, and unticks every other entry.
                        for (var i = 0; i < list.Items.Count; i++) list.SetItemChecked(i, new[] { mcs[0].Name, mcs[2].Name }.Contains(list.Items[i].ToString()));
                        ((Button)dlg.AcceptButton).PerformClick();
                    }),
                    PickBracket());
                Assert.True(ownThread);
                Assert.Equal(new[] { "MC111", "MC113" }, picked);
                // One bar: the mean of MC111's 60 and MC113's 80 is 70.
                Assert.Equal(new[] { 70.0 }, bars);
                Assert.Equal(2, rows);
            }
            finally
            {
                // Clears the main window and restores the menu config even when an assertion
                // fails.
                mainForm.SetValue(null, null);
                Program.MenuNeckProcessConfig.CopyFrom(menuConfig);
            }
        }

        [Fact]
        public void TheOperatingStatusMonitorShowsTheDailyRatesOfTheOperations()
        {
            // MC001's logger left the operations of a day: 6 hours of cutting, then a stop.
            var day = DateTime.Today.AddDays(-3);
            // Operation files are kept per machine and per day, named by the day as yyyyMMdd.csv.
            var dir = Path.Combine(PluginServerFixture.FileRoot, "MC001", "Operation");
            Directory.CreateDirectory(dir);
            // Cutting from 8:00 to 14:00 (6 h), then a stop from 14:00 to 15:00.
            File.WriteAllLines(Path.Combine(dir, day.ToString("yyyyMMdd") + ".csv"), new[]
            {
                $"{day.AddHours(8):yyyy-MM-dd HH:mm:ss},{day.AddHours(14):yyyy-MM-dd HH:mm:ss},0,Cut,O1000,OP10,1,50,3",
                $"{day.AddHours(14):yyyy-MM-dd HH:mm:ss},{day.AddHours(15):yyyy-MM-dd HH:mm:ss},0,Stop,O1000,OP10,1,0,0",
            });

            // As the menu opens it, then its update button.
            using (var form = new OperationRateForm())
            {
                Program.AddChildForm(form);
                // The update button is found by its resource text, string 5 of OperationRateForm.
                All(form).OfType<Button>().Single(x => x.Text == Program.ResStr.Get(nameof(OperationRateForm), 5)).PerformClick();
                // The grid's DataSource is read directly as the form's list of daily rows.
                var rows = (List<RunningTimeRateModel>)All(form).OfType<DataGridView>().Single().DataSource;
                // 6 hours of cutting out of 24 is 25 %. The hour of stop does not count.
                Assert.Equal(25.0, rows.Single(x => x.McId == "MC001" && x.Date == day).OperationRate);
                // The next day has no operations, so its rate is 0, but it still has a row.
                Assert.Equal(0.0, rows.Single(x => x.McId == "MC001" && x.Date == day.AddDays(1)).OperationRate);
            }
        }

        [Fact]
        public void TheTimeChartNamesItsRowsAndDrawsTheBandSetInItsDialog()
        {
            // Clearing the bands first means the band dialog starts from known settings, whatever
            // earlier tests saved.
            Program.EditedConfig.TimeChartBand.Clear();
            var rowNames = new List<string>();
            var bands = PluginsBUi.Run(() => InMainWindow(menu =>
                {
                    // As the menu's time chart opens: its display button (the rows named on the vertical axis), then its band button.
                    menu.CurrentMenus.Single(x => x.Identifier == GalleVio.LoadViews.LoadGraphType.TimeChart.MenuId()).Action();
                    using (var form = PluginsBUi.OpenForms().OfType<LoadResultForm>().Single())
                    {
                        // The display button is found by its resource text, string 11 of
                        // LoadResultConfigEditor.
                        All(form).OfType<Button>().Single(x => x.Text == Program.ResStr.Get(nameof(LoadResultConfigEditor), 11)).PerformClick();
                        var view = All(form).OfType<TimeChartView>().Single();
                        var graph = PluginsBUi.Find<Ralvero.Common.UI.TChartEx>(view, "graph");
                        // Keeps each label drawn on the vertical axis. These labels are the row
                        // names.
                        graph.GetAxisLabel += (axis, e) => { if (axis == graph.YAxis) rowNames.Add(e.LabelText); };
                        // Rendering to a bitmap draws the chart once, which raises GetAxisLabel.
                        // The bitmap itself is discarded.
                        graph.Bitmap().Dispose();
                        // Opens the band dialog, which the TimeChartBandForm step fills in.
                        PluginsBUi.Find<Button>(view, "btnBandEdit").PerformClick();
                        return graph.Tools.OfType<ColorBand>().Select(x => (x.Start, x.End)).ToList();
                    }
                }),
                PluginsBUi.On<TimeChartBandForm>(dlg =>
                {
                    // The second band in use, from 22:00 over midnight to 5 o'clock.
                    var grid = PluginsBUi.All<DataGridView>(dlg).Single();
                    // Row 1 is the second band. Cell 0 switches it on, and cells 1 and 2 set its
                    // start and end.
                    grid.Rows[1].Cells[0].Value = true;
                    grid.Rows[1].Cells[1].Value = "22:00";
                    grid.Rows[1].Cells[2].Value = "5";
                    ((Button)dlg.AcceptButton).PerformClick();
                }));
            // A band over midnight is drawn as two bands: 22 to 24 and 0 to 5.
            Assert.Equal(new[] { (22.0, 24.0), (0.0, 5.0) }, bands);
            // The band must also be kept in Program.EditedConfig, not only drawn.
            Assert.True(Program.EditedConfig.TimeChartBand.Items[1].Use);
            // At least one row name must end with P1 and today's date as MM/dd.
            Assert.Contains(rowNames, x => x.EndsWith($" P1 {DateTime.Today:MM/dd}"));
        }

        [Fact]
        public void TheTimeChartOfAnAlarmRowShowsTheAlarmsDay()
        {
            // MC001's logger left the operations of the alarm's day: cutting from 8 to 10 o'clock.
            var day = DateTime.Today.AddDays(-5);
            var dir = Path.Combine(PluginServerFixture.FileRoot, "MC001", "Operation");
            Directory.CreateDirectory(dir);
            // One operation, cutting from 8:00 to 10:00 on the alarm's day, five days ago.
            File.WriteAllLines(Path.Combine(dir, day.ToString("yyyyMMdd") + ".csv"), new[] { $"{day.AddHours(8):yyyy-MM-dd HH:mm:ss},{day.AddHours(10):yyyy-MM-dd HH:mm:ss},0,Cut,O1000,OP10,1,50,3" });

            // The menu form is not used, but InMainWindow still provides the main window that the
            // time chart opens in.
            var bars = PluginsBUi.Run(() => InMainWindow(_ =>
            {
                // The alarm history's row menu on the alarm (with the machines of the history window): its time chart item.
                var menu = new HistoryDataMenu { TargetMessage = MessageType.Alarm, TargetValue = new AlarmColumns { McId = "MC001", AlarmStartDate = day.AddHours(9), AlarmEndDate = day.AddHours(9.5) } };
                // AllMcs and MessageActions are private and are reached through reflection. Here
                // AllMcs stands for the machines the history window would have passed on.
                var flags = System.Reflection.BindingFlags.NonPublic | System.Reflection.BindingFlags.Instance;
                typeof(HistoryDataMenu).GetProperty("AllMcs", flags).SetValue(menu, Program.DbManager.GetMcList(true));
                var items = (IEnumerable<KmSelectFormItem<Action>>)typeof(HistoryDataMenu).GetMethod("MessageActions", flags).Invoke(menu, new object[] { MessageType.Alarm });
                // Single requires that the alarm row offers exactly one action, its time chart.
                items.Single().Value();
                using (var form = PluginsBUi.OpenForms().OfType<LoadResultForm>().Single())
                {
                    var view = All(form).OfType<TimeChartView>().Single();
                    // Waits until the view reports DoDraw, for at most 20 s.
                    WaitFor(() => view.DoDraw);
                    // Each Shape series is taken as a bar, given by its start X0 and end X1.
                    return PluginsBUi.Find<Ralvero.Common.UI.TChartEx>(view, "graph").Series.OfType<Shape>().Select(x => (x.X0, x.X1)).ToList();
                }
            }));
            // One bar from 8 to 10 is expected, so the chart shows the alarm's day and not today.
            Assert.Equal(new[] { (8.0, 10.0) }, bars);
        }
    }
}
