/*
 * Runs viewer plug-ins through their own windows and sequences against a KmsHost server started in
 * this process, signed in the way the viewer signs in. PluginsBServerFixture starts one server for
 * the whole run on a free loopback port. The collection definition shares that server and keeps
 * these tests from running in parallel, because the viewer's static Program state (plug-in
 * manager, service client, machine list) is shared by all of them. Before each test the
 * constructor signs in, registers a transfer robot and two lathes, and empties the stored transfer
 * links and spare parts. PluginsBUi.Run runs a test body on its own STA thread while a timer on
 * that thread answers the modal windows the body opens, one queued step per window in the given
 * order. PluginsBViewer supplies such steps, and runs menu items the way the viewer's menu window
 * runs them.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Threading;
using System.Windows.Forms;
using GalleVio;
using GalleVio.AzureDb;
using GalleVio.AzureDb.Plugin;
using GalleVio.AzureDb.SearchConditions;
using GalleVio.Mobile;
using GalleVio.ServiceArgses;
using GalleVio.SqlServerModel;
using KmsServer;
using Ralvero.Common;
using Ralvero.Common.Data;
using Ralvero.Common.UI;
using Ralvero.Valvario.TORDAVEX;
using Ralvero.VALVARIO.KMLib;
using Ralvero.VALVARIO.KMLib.Enums;
using Ralvero.VALVARIO.KMLib.Work;
using Ralvero.VALVARIO.KMLib.Forms;
using Ralvero.VALVARIO.KMVL.AppDashboards;
using Ralvero.VALVARIO.ViewerPluginBase;
using Xunit;
using Kmv = Ralvero.VALVARIO.KMV.Program;

namespace Parts.Tests
{
    /// <summary>The stand-in server of the plug-in tests, with a transfer robot and two machines of the user's company.</summary>
    public sealed class PluginsBServerFixture : IDisposable
    {
        /// <summary>A free port of this machine, so that runs side by side don't meet.</summary>
        public static string Address { get; } = "http://127.0.0.1:" + FreePort() + "/KMS";

        /// <summary>
        /// Binding to port 0 lets the operating system choose an unused port; only its number is
        /// kept and the listener is stopped at once. Because Address is a static initializer, the
        /// port is chosen once for the whole process.
        /// </summary>
        static int FreePort()
        {
            var listener = new System.Net.Sockets.TcpListener(System.Net.IPAddress.Loopback, 0);
            listener.Start();
            var port = ((System.Net.IPEndPoint)listener.LocalEndpoint).Port;
            listener.Stop();
            return port;
        }

        /// <summary>
        /// The server running in this process; Dispose stops it once xUnit has run the last test of
        /// the collection.
        /// </summary>
        public KmsHost Host { get; }

        public PluginsBServerFixture()
        {
            // One account, ADMIN with the password admin, with this PC's key approved for it.
            // SignIn and the password steps below use exactly these values, so a change here must
            // be made there too.
            var settings = new KmsSettings() { Address = Address, MasterId = "ADMIN", Company = "Ralvero", Country = "JP" };
            settings.Accounts["ADMIN"] = "admin";
            settings.ApprovedPcs["ADMIN"] = WebService.CreatePcKey();
            Host = new KmsHost(settings);
        }

        public void Dispose() => Host.Dispose();
    }

    /// <summary>
    /// The viewer as its own start makes it (Program.Init: settings, server client, PluginMng loading the plug-ins beside the
    /// program), signed in to the stand-in, and its menu as the menu window runs the plug-ins' items.
    /// </summary>
    static class PluginsBViewer
    {
        public static WebService SignIn(params MachineInfoKey[] machines)
        {
            // A non-null PluginMng shows that Program.Init already ran, so Init runs once per
            // process and later tests reuse what it built.
            if (Kmv.PluginMng == null) Kmv.Init(new string[0]);
            // A session left open by an earlier test is ended, so every test signs in afresh with
            // the same account.
            if (Kmv.Service.IsConnected) Kmv.Service.Logout();
            Kmv.Service.Login(PluginsBServerFixture.Address, new LoginArgs() { OperationUser = "ADMIN" }, "admin");
            // The machines are written to the server, then the viewer's machine list is read again
            // with the refresh flag, so the plug-ins see the machines passed here.
            Kmv.Service.UpdateMcList(machines.ToList());
            Kmv.DbManager.GetMcList(true);
            return Kmv.Service;
        }

        /// <summary>
        /// Every machine gets the same country, company and factory as the fixture's settings and
        /// the spare-part key the tests search by, so they all belong to the signed-in user's site.
        /// </summary>
        public static MachineInfoKey Machine(string mcId, string name, MachineMajorType type = MachineMajorType.Mc)
            => new MachineInfoKey() { McId = mcId, Name = name, MajorType = type, Country = "JP", Company = "Ralvero", Factory = "F1", EditUser = "admin" };

        /// <summary>
        /// Runs the plug-in's item as PluginMng lists it and the menu window runs it: set-up and admin items, and the
        /// transfer-robot link, only after the administrator password (AdminFunctionsSeq.Execute).
        /// </summary>
        public static void RunMenuItem(string menuId)
        {
            // Single fails the test when no item has this identifier or when several do.
            var item = Kmv.PluginMng.GetMenuItems().Single(x => x.Identifier == menuId);
            // For set-up and admin items, and for the transfer-robot link, the password dialog
            // comes before any window of the item, so a test running one must queue AdminPassword
            // as its first step.
            if (item.Category == MenuCategory.SetUp || item.Category == MenuCategory.Admin || menuId == "TransferRobotArmLinkPlugin")
            {
                // No owner window is passed; the item's action is handed over to run after the
                // password.
                Kmv.AdminFunctionsSeq.Execute(null, item.Action);
            }
            else
            {
                // Other items run their action straight away on the calling thread.
                item.Action();
            }
        }

        /// <summary>Enters the administrator password where the menu asks for it (the first time it is set).</summary>
        public static PluginsBUi.Step AdminPassword => new PluginsBUi.Step()
        {
            IsFor = f => f.GetType() == typeof(KmDialogBase),
            Act = f =>
            {
                // The type must match exactly, so subclasses of KmDialogBase are not answered. The
                // dialog must hold a single text box, and its AcceptButton is clicked as Enter
                // would click it.
                PluginsBUi.All<TextBox>(f).Single().Text = "admin";
                ((Button)f.AcceptButton).PerformClick();
            },
        };

        /// <summary>The window the item opened, once its messages are handled.</summary>
        public static T Window<T>() where T : Form
        {
            // About 200 ms of message handling (10 × 20 ms) lets the item's window be created and
            // shown. Last takes the most recently listed window of the type and throws when none
            // is open.
            PluginsBUi.Pump(10);
            return PluginsBUi.OpenForms().OfType<T>().Last();
        }

        /// <summary>Ticks the rows of a list dialog (KmListSelectForm) that have the texts, unticks the others, and presses OK.</summary>
        public static PluginsBUi.Step Pick(params string[] texts) => new PluginsBUi.Step()
        {
            IsFor = f => f.GetType().Name.StartsWith("KmListSelectForm"),
            Act = f =>
            {
                // A generic form's runtime type name carries an arity suffix (KmListSelectForm`1),
                // hence StartsWith rather than equality in IsFor. Every row is set, ticked when
                // its text is one of the given texts and unticked otherwise, so whatever the
                // dialog preselected does not matter.
                var list = PluginsBUi.All<CheckedListBox>(f).Single();
                for (var i = 0; i < list.Items.Count; i++) list.SetItemChecked(i, texts.Contains(list.Items[i].ToString()));
                ((Button)f.AcceptButton).PerformClick();
            },
        };
    }

    /// <summary>Drives the windows a job opens: each step waits for the topmost modal window it is for, then acts on it.</summary>
    static class PluginsBUi
    {
        /// <summary>
        /// Run keeps the steps in a queue and only ever tests the head against the topmost window.
        /// A step whose window never comes therefore holds back every step after it until the 90 s
        /// limit fails the test.
        /// </summary>
        public sealed class Step
        {
            public System.Func<Form, bool> IsFor;
            public Action<Form> Act;
        }

        /// <summary>
        /// Matches any window assignable to TForm, so On&lt;Form&gt; matches every modal window and
        /// must be placed where no other window can come first. The cast in Act cannot fail because
        /// IsFor has checked the type.
        /// </summary>
        public static Step On<TForm>(Action<TForm> act) where TForm : Form => new Step() { IsFor = f => f is TForm, Act = f => act((TForm)f) };

        /// <summary>Clicks a button of the message box (its buttons carry their MsgBoxButtons in Tag), adding its text to told.</summary>
        public static Step OnMsgBox(MsgBoxButtons button, List<string> told = null) => new Step()
        {
            IsFor = f => f.GetType().Name == "MsgBoxForm",
            Act = f =>
            {
                // The text of every control that is not a button is joined with spaces and
                // recorded. The list is locked because the act runs on the message box's thread,
                // which may not be the thread that reads the list.
                if (told != null) lock (told) told.Add(string.Join(" ", All<Control>(f).Where(c => !(c is Button)).Select(c => c.Text)));
                // The button is chosen by the MsgBoxButtons value in its Tag, not by its caption,
                // so the language of the texts does not matter; First throws when the box has no
                // such button.
                All<Button>(f).First(b => b.Tag is MsgBoxButtons t && t == button).PerformClick();
            },
        };

        /// <summary>
        /// Depth-first walk over every level below the parent: each child is yielded before its own
        /// descendants, and the parent itself is never included.
        /// </summary>
        public static IEnumerable<T> All<T>(Control parent) where T : Control
            => parent.Controls.Cast<Control>().SelectMany(c => (c is T t ? new[] { t } : new T[0]).Concat(All<T>(c)));

        /// <summary>
        /// Controls.Find with searchAllChildren true looks at every level below the parent. Single
        /// fails when the name is missing or used twice, and the cast throws when the control is of
        /// another type.
        /// </summary>
        public static T Find<T>(Control parent, string name) where T : Control => (T)parent.Controls.Find(name, true).Single();

        /// <summary>The open windows (read again when another thread opened one meanwhile).</summary>
        public static Form[] OpenForms()
        {
            // Other threads open and close windows while Application.OpenForms is being copied,
            // and that enumeration then throws InvalidOperationException; the copy is tried again
            // until one pass completes.
            while (true)
            {
                try { return Application.OpenForms.Cast<Form>().ToArray(); }
                catch (InvalidOperationException) { }
            }
        }

        /// <summary>Handles the window messages waiting (times × 20 ms).</summary>
        public static void Pump(int times)
        {
            // DoEvents handles only the calling thread's messages. The sleep gives other threads,
            // such as a worker showing progress, time to post theirs.
            for (var i = 0; i < times; i++)
            {
                Application.DoEvents();
                Thread.Sleep(20);
            }
        }

        /// <summary>Handles messages until the condition holds (at most 30 s).</summary>
        public static void PumpUntil(System.Func<bool> done)
        {
            // The condition is checked before each 20 ms pump. After 30 s the loop just stops
            // without failing, so callers assert the outcome themselves.
            for (var until = DateTime.Now.AddSeconds(30); done() == false && DateTime.Now < until;) Pump(1);
        }

        /// <summary>Runs the body on a UI thread while the steps act on the windows it opens.</summary>
        public static T Run<T>(System.Func<T> body, params Step[] steps)
        {
            // ret and error are filled on the UI thread and read here only after the join.
            T ret = default;
            Exception error = null;
            // The steps in the given order; only the head is ever matched.
            var pending = new Queue<Step>(steps);
            // The windows open before the body starts, so that on a timeout only the windows the
            // body opened are cancelled or closed.
            var before = OpenForms();
            // The last window a step was given to, so that one window is not acted on twice while
            // its act is still pending.
            Form acted = null;
            var t = new Thread(() =>
            {
                // A Windows Forms timer raises Tick through the message loop of the thread that
                // created it. It therefore ticks only while the body pumps messages on this
                // thread: inside ShowDialog, a nested modal dialog, DoEvents or Pump.
                var timer = new System.Windows.Forms.Timer() { Interval = 100 };
                timer.Tick += (s, e) =>
                {
                    // With no steps left the timer stops itself, and any later window is left to
                    // the body.
                    if (pending.Count == 0) { timer.Stop(); return; }
                    // The last open window that is modal and visible is taken as the one the body
                    // is waiting on.
                    var top = OpenForms().LastOrDefault(f => f.Modal && f.Visible);
                    // A window acted on is not acted on again (a busy machine runs the act after the next tick).
                    if (top == null || top == acted || top.IsHandleCreated == false || pending.Peek().IsFor(top) == false) return;
                    // Example: in the cut-end-angle test the same dialog is acted on, then a
                    // message box, then the dialog again. This works because acted holds only the
                    // last window, which by then is the message box.
                    acted = top;
                    var step = pending.Dequeue();
                    // The act is posted to the window's own thread with BeginInvoke rather than
                    // called inside the tick, so the handler returns first. A click that opens a
                    // further modal dialog then runs inside that dialog's loop, where the timer
                    // keeps ticking.
                    top.BeginInvoke((System.Action)(() => step.Act(top)));
                };
                // This thread's message queue first: Mono hands a timer started on a thread without one to the
                // next thread that activates a window (a plug-in's progress dialog on a worker), where it never ticks here.
                Application.DoEvents();
                timer.Start();
                // What the viewer's Program.Main shows in an error box fails the test.
                System.Threading.ThreadExceptionEventHandler boxed = (s, e) => error = error ?? e.Exception;
                // Exceptions left unhandled in window events reach Application.ThreadException.
                // Like the catch below, the handler keeps only the first one, and the test fails
                // with it after the join.
                Application.ThreadException += boxed;
                try { ret = body(); }
                catch (Exception ex) { error = error ?? ex; }
                // The progress windows that work on a worker showed through this thread close themselves once it has ended.
                PumpUntil(() => OpenForms().All(f => f.GetType().Name != "SkinProgressForm" || f.InvokeRequired));
                // Application.ThreadException is a static event, so the handler is removed before
                // the thread ends; otherwise a later test's failures would be written into this
                // run's variable.
                Application.ThreadException -= boxed;
                timer.Stop();
            });
            // Windows Forms windows and dialogs need a single-threaded apartment. As a background
            // thread it cannot keep the test process alive if it never ends.
            t.SetApartmentState(ApartmentState.STA);
            t.IsBackground = true;
            t.Start();
            // The whole body, with all its dialogs, gets 90 s.
            if (t.Join(TimeSpan.FromSeconds(90)) == false)
            {
                // The list of open windows is taken before cleaning up, so the failure message
                // names the window that was still waiting.
                var open = string.Join(", ", OpenForms().Select(f => f.GetType().Name + (f.Modal ? "(modal)" : "")));
                // Its windows are answered Cancel or closed, so that the thread ends and leaves none to the tests after it.
                for (var i = 0; i < 5 && t.IsAlive; i++)
                {
                    // Only windows with a handle can take BeginInvoke. Modal ones are ended by
                    // setting DialogResult to Cancel and the others are closed, each on its own
                    // thread. Up to five rounds of 2 s each cover dialogs that open further
                    // windows as they close.
                    foreach (var f in OpenForms().Except(before).Where(x => x.IsHandleCreated))
                    {
                        f.BeginInvoke((System.Action)(() => { if (f.Modal) f.DialogResult = DialogResult.Cancel; else f.Close(); }));
                    }
                    t.Join(TimeSpan.FromSeconds(2));
                }
                // The test fails even when the cleanup did end the thread.
                Assert.True(false, "a window did not close: " + open + $"; {pending.Count} steps left");
            }
            // A failure of the body or of a window event is reported before the step count, with
            // the original exception kept as the inner one.
            if (error != null) { throw new Exception("UI thread failed", error); }
            // Unused steps mean that a window the test expected never opened, so the test fails
            // for them even after a normal end.
            Assert.True(pending.Count == 0, $"{pending.Count} of {steps.Length} steps left (no window for them)");
            return ret;
        }

        /// <summary>
        /// Wraps the action as a function returning true, so both overloads share one
        /// implementation.
        /// </summary>
        public static void Run(System.Action body, params Step[] steps) => Run(() => { body(); return true; }, steps);
    }

    /// <summary>
    /// DisableParallelization keeps this collection from running beside any other. The fixture is
    /// made once for all tests of the collection, and they must run one at a time because they
    /// share the viewer's static state.
    /// </summary>
    [CollectionDefinition("Viewer plug-ins", DisableParallelization = true)]
    public class ViewerPluginsCollection : ICollectionFixture<PluginsBServerFixture>
    {
    }

    /// <summary>The plug-ins 003, 005–009, 017 and 022 through their own code, hosted as the viewer hosts them.</summary>
    [Collection("Viewer plug-ins")]
    public class PluginsBTests : IDisposable
    {
        readonly PluginsBServerFixture _server;
        readonly WebService _service;

        public PluginsBTests(PluginsBServerFixture server)
        {
            _server = server;
            // xUnit makes a new instance of the class for each test, so the sign-in and the
            // robot-and-two-lathes registration run before every test.
            _service = PluginsBViewer.SignIn(PluginsBViewer.Machine("ROBOT1", "Robot 1", MachineMajorType.TransferRobotsArm),
                PluginsBViewer.Machine("MC1", "Lathe 1"), PluginsBViewer.Machine("MC2", "Lathe 2"));
            // Each test starts from an empty store of links and parts.
            _service.DeleteTransferLinkInfo(new DeleteTransferLinkInfoArgs() { InfoIds = _service.SearchTransferLinkInfo(new SearchTransferLinkInfoArgs()).Select(x => x.Id).ToList() });
            // Spare parts are searched and deleted through the server's service directly, with the
            // same key the spare-part tests read by; parts stored under another key are not
            // removed here.
            foreach (var part in server.Host.Service.SearchDwhExpendablePartsInfos(_service.LoginKey, new ExpendablePartsInfoSearchCondition() { Keys = new List<ExpectablePartsKey>() { new ExpectablePartsKey() { Country = "JP", Company = "Ralvero", Factory = "F1", UserId = "ADMIN" } } }))
            {
                server.Host.Service.DeleteExpendablePartsInfo(_service.LoginKey, new DeleteExpendablePartsInfoArgs() { ExpendableId = part.Id });
            }
        }

        /// <summary>
        /// Ends the session; the next test's SignIn would also end one left open.
        /// </summary>
        public void Dispose() => _service.Logout();

        /// <summary>
        /// The alarm ends the given number of hours after its start, which DateTime.Parse reads in
        /// the current culture; for example a 10:00 start with 0.5 hours ends at 10:30.
        /// </summary>
        static Alarm NewAlarm(string mcId, string no, string text, string start, double hours)
        {
            var from = DateTime.Parse(start);
            return new Alarm() { McId = mcId, AlarmNo = no, AlarmContent = text, AlarmStartDate = from, AlarmEndDate = from.AddHours(hours) };
        }

        #region 006 alarm analyzer
        [Fact]
        public void AlarmAggregation_CountsEachAlarmPerPeriodAndHalfAndRanksTheTopOnes()
        {
            // A ten-day period for both lathes. MC2 has no alarms, yet it must still appear in the
            // result with a total of zero.
            var condition = new AlarmSearchCondition() { FromDate = new DateTime(2024, 3, 1), ToDate = new DateTime(2024, 3, 10), SelectedMcIdList = new List<string>() { "MC1", "MC2" } };
            var alarms = new List<IAlarm>()
            {
                NewAlarm("MC1", "100", "Overheat", "2024-03-02 10:00", 1),
                NewAlarm("MC1", "100", "Overheat", "2024-03-08 09:00", 0.5),
                NewAlarm("MC1", "100", "Overheat", "2024-03-08 12:00", 0.5),
                // Before the period: counted on its first day.
                NewAlarm("MC1", "200", "Door open", "2024-02-25 08:00", 1),
                // After the period: not counted.
                NewAlarm("MC1", "300", "Low oil", "2024-03-12 08:00", 1),
            };

            // The plug-in's aggregation is called directly, without any window.
            var result = new Ralvero.VALVARIO.AlarmAnalyzerPlugin.AggregateSeq(4).Aggregate(condition, alarms);

            Assert.Equal(new[] { "MC1", "MC2" }, result.Keys.OrderBy(x => x));
            Assert.Equal(0, result["MC2"].AllTotalCount);
            var mc1 = result["MC1"];
            var overheat = mc1.SummaryDatas[new Ralvero.VALVARIO.AlarmAnalyzerPlugin.AlarmKey("100", "Overheat")];
            // Overheat occurs three times, lasting 1 h, 0.5 h and 0.5 h, so its total time is 2.0
            // hours.
            Assert.Equal(3, overheat.AggregateData.TotalCount);
            Assert.Equal(2.0, overheat.AggregateData.TotalTime, 6);
            var counts = overheat.OccuredCounts;
            Assert.Equal(1, counts[Ralvero.VALVARIO.AlarmAnalyzerPlugin.AggregateInterval.Daily][(new DateTime(2024, 3, 2), new DateTime(2024, 3, 2))]);
            Assert.Equal(2, counts[Ralvero.VALVARIO.AlarmAnalyzerPlugin.AggregateInterval.Daily][(new DateTime(2024, 3, 8), new DateTime(2024, 3, 8))]);
            // Weekly buckets start on the period's first day and run for seven days, and the last
            // bucket is cut at the period's end. Days 1–7 hold one overheat and days 8–10 hold the
            // two on day 8.
            Assert.Equal(1, counts[Ralvero.VALVARIO.AlarmAnalyzerPlugin.AggregateInterval.Weekly][(new DateTime(2024, 3, 1), new DateTime(2024, 3, 7))]);
            Assert.Equal(2, counts[Ralvero.VALVARIO.AlarmAnalyzerPlugin.AggregateInterval.Weekly][(new DateTime(2024, 3, 8), new DateTime(2024, 3, 10))]);
            // The monthly bucket spans the whole period, so it holds all three.
            Assert.Equal(3, counts[Ralvero.VALVARIO.AlarmAnalyzerPlugin.AggregateInterval.Monthly][(new DateTime(2024, 3, 1), new DateTime(2024, 3, 10))]);
            // Early half 1–5 March: 1, late half 6–10 March: 2 → +100 %.
            Assert.Equal(100.0, overheat.AggregateData.CountIncreaseRate, 6);
            // The most recent of the three is the one starting at 12:00 on day 8.
            Assert.Equal(new DateTime(2024, 3, 8, 12, 0, 0), overheat.RecentAlarm.AlarmStartDate);

            var door = mc1.SummaryDatas[new Ralvero.VALVARIO.AlarmAnalyzerPlugin.AlarmKey("200", "Door open")];
            Assert.Equal(1, door.OccuredCounts[Ralvero.VALVARIO.AlarmAnalyzerPlugin.AggregateInterval.Daily][(new DateTime(2024, 3, 1), new DateTime(2024, 3, 1))]);
            // Door open falls only in the early half, once early and never late, so the change is
            // (0 − 1) / 1 = −100 %.
            Assert.Equal(-100.0, door.AggregateData.CountIncreaseRate, 6);
            var oil = mc1.SummaryDatas[new Ralvero.VALVARIO.AlarmAnalyzerPlugin.AlarmKey("300", "Low oil")];
            Assert.Equal(0, oil.AggregateData.TotalCount);
            // Low oil is never counted, so its rate divides zero by zero and is NaN.
            Assert.True(double.IsNaN(oil.AggregateData.CountIncreaseRate));

            // Three overheats plus the door alarm make four; the alarm after the period adds
            // nothing.
            Assert.Equal(4, mc1.AllTotalCount);
            // 2 early (the door counted on the first day) and 2 late alarms in all.
            Assert.Equal(0.0, mc1.AllCountIncreaseRate, 6);
            var byCount = mc1.TopData[Ralvero.VALVARIO.AlarmAnalyzerPlugin.AlarmAggregateType.TotalCount];
            // Ranked by count: 100 (3), 200 (1), 300 (0). A fourth entry with an empty number is
            // expected as well.
            Assert.Equal(new[] { "100", "200", "300", "" }, byCount.Select(x => x.No));
            // NaN ranks after every number.
            var byRate = mc1.TopData[Ralvero.VALVARIO.AlarmAnalyzerPlugin.AlarmAggregateType.CountIncreaseRate];
            // By rate, 100 at +100 % comes before 200 at −100 %; 300's NaN follows them, so only
            // the first two are compared.
            Assert.Equal(new[] { "100", "200" }, byRate.Take(2).Select(x => x.No));
        }
        #endregion

        #region 022 cut-end angle
        [Fact]
        public void CutEndAngle_IsTheArcCosineOfOneLessTwiceTheRadialCutOverTheDiameter()
        {
            // With radial cut r and diameter D the expected angle is acos(1 − 2r/D). For r = 5 and
            // D = 10 that is acos(0) = π/2.
            var info = new Ralvero.VALVARIO.VibrationStabilityLimitLine.Forms.CutEndAngleAutoCalcInfo() { RadialCut = 5, ToolDiameter = 10 };
            Assert.Equal(Math.PI / 2, info.CalcCutEndAngle(), 9);
            info.RadialCut = 2.5;
            // For r = 2.5 it is acos(1 − 0.5) = acos(0.5) = π/3.
            Assert.Equal(Math.PI / 3, info.CalcCutEndAngle(), 9);
            // A cut wider than the tool, no diameter or no value cannot be computed.
            info.RadialCut = 12;
            // For r = 12 the argument is 1 − 2.4 = −1.4, outside the range of the cosine.
            Assert.True(double.IsNaN(info.CalcCutEndAngle()));
            info.RadialCut = 5;
            // A zero diameter is expected to give NaN, not an infinite quotient.
            info.ToolDiameter = 0;
            Assert.True(double.IsNaN(info.CalcCutEndAngle()));
            info.ToolDiameter = double.NaN;
            Assert.True(double.IsNaN(info.CalcCutEndAngle()));
        }

        [Fact]
        public void CutEndAngleDialog_RefusesAnAngleItCannotComputeAndKeepsTheEnteredCut()
        {
            // The tool's diameter of 10 is what the dialog must keep as ToolDiameter, as the last
            // assertion checks.
            var seq = new Ralvero.VALVARIO.VibrationStabilityLimitLine.Seq.LimitLineSeq() { TargetTool = new Ralvero.VALVARIO.KMLib.ToolRelated.ToolBase() { Dia = 10 } };
            var result = PluginsBUi.Run(() =>
                {
                    using (var owner = new Form())
                    {
                        // The dialog is shown from a visible owner window, which is disposed when
                        // the body returns.
                        owner.Show();
                        return new Ralvero.VALVARIO.VibrationStabilityLimitLine.Forms.CutEndAngleAutoCalcSeq(seq).ShowFrom(owner);
                    }
                },
                PluginsBUi.On<Ralvero.VALVARIO.VibrationStabilityLimitLine.Forms.CutEndAngleAutoCalcForm>(f =>
                {
                    // 12 is more than the diameter, so pressing the confirm button brings up the
                    // message box answered by the next step, and the dialog stays open.
                    PluginsBUi.Find<NumericBox>(f, "numRadialCut").Text = "12";
                    PluginsBUi.Find<Button>(f, "btnConfilm").PerformClick();
                }),
                PluginsBUi.OnMsgBox(MsgBoxButtons.OK),
                PluginsBUi.On<Ralvero.VALVARIO.VibrationStabilityLimitLine.Forms.CutEndAngleAutoCalcForm>(f =>
                {
                    // With 5 over 10 the label must show π/2 in the default double format of the
                    // current culture before confirming.
                    PluginsBUi.Find<NumericBox>(f, "numRadialCut").Text = "5";
                    Assert.Equal((Math.PI / 2).ToString(), PluginsBUi.Find<Label>(f, "lblCutEndAngle").Text);
                    PluginsBUi.Find<Button>(f, "btnConfilm").PerformClick();
                }));

            // The dialog closes with OK and keeps the cut entered last, 5, not the refused 12.
            Assert.Equal(DialogResult.OK, result);
            Assert.Equal(5, seq.CutEndAngleAutoCalcInfo.RadialCut);
            Assert.Equal(10, seq.CutEndAngleAutoCalcInfo.ToolDiameter);
        }
        #endregion

        #region 007 thermometer view settings
        [Fact]
        public void ThermometerSettings_RefuseAGraphWithNoValueShown()
        {
            // Declared outside the body, so its Config can be checked after the dialog has closed
            // and the thread has ended.
            var form = (Ralvero.VALVARIO.AndonPlugin.Forms.ThermometerViewConfigForm)null;
            var result = PluginsBUi.Run(() =>
                {
                    form = new Ralvero.VALVARIO.AndonPlugin.Forms.ThermometerViewConfigForm();
                    // Three trends are offered: two temperatures and one humidity.
                    form.Valids.Add((CutResultTrendType.Temperature1, "T1"));
                    form.Valids.Add((CutResultTrendType.Temperature2, "T2"));
                    form.Valids.Add((CutResultTrendType.Humidity1, "H1"));
                    return form.ShowDialog();
                },
                PluginsBUi.On<Ralvero.VALVARIO.AndonPlugin.Forms.ThermometerViewConfigForm>(f =>
                {
                    var temps = PluginsBUi.Find<DataGridView>(f, "dgv");
                    // Only the two temperature rows are expected in the dgv grid, so this step
                    // does not touch the humidity entry.
                    Assert.Equal(2, temps.RowCount);
                    // Clearing the tick in column 1 of both rows leaves no temperature shown,
                    // which OK must refuse with a message box.
                    temps.Rows[0].Cells[1].Value = false;
                    temps.Rows[1].Cells[1].Value = false;
                    PluginsBUi.Find<Button>(f, "btnOk").PerformClick();
                }),
                PluginsBUi.OnMsgBox(MsgBoxButtons.OK),
                PluginsBUi.On<Ralvero.VALVARIO.AndonPlugin.Forms.ThermometerViewConfigForm>(f =>
                {
                    // Ticking the second temperature again lets OK close the dialog.
                    PluginsBUi.Find<DataGridView>(f, "dgv").Rows[1].Cells[1].Value = true;
                    PluginsBUi.Find<Button>(f, "btnOk").PerformClick();
                }));

            Assert.Equal(DialogResult.OK, result);
            // Temperature1 stays hidden, Temperature2 is shown again, and humidity, never changed,
            // stays shown.
            Assert.False(form.Config.Visibles[CutResultTrendType.Temperature1]);
            Assert.True(form.Config.Visibles[CutResultTrendType.Temperature2]);
            Assert.True(form.Config.Visibles[CutResultTrendType.Humidity1]);
        }
        #endregion

        #region 017 chip-fragmentation parameter guide, 003 accident status strings
        [Fact]
        public void ParameterGuide_ShowsTheFiveRowTableAndHidesOnClose()
        {
            // The form is shown without being modal, so no step is needed and the body reads the
            // grid directly.
            var rows = PluginsBUi.Run(() =>
            {
                using (var form = new Ralvero.VALVARIO.KMVL.ChipFragmentationPrgs.Forms.CondParamGuideForm())
                {
                    var closed = false;
                    // closed is set by the form's own close event. After the button the form is
                    // expected hidden, not disposed.
                    form.CloseBtnClick += (s, e) => closed = true;
                    form.Show();
                    var dgv = PluginsBUi.Find<DataGridView>(form, "dgvParamGuide");
                    // Each row becomes "column 1|column 2". A cell without a string gives an empty
                    // part, which is why the first row reads "|0.8".
                    var ret = dgv.Rows.Cast<DataGridViewRow>().Select(r => (r.Cells[1].Value as string) + "|" + (r.Cells[2].Value as string)).ToList();
                    PluginsBUi.Find<Button>(form, "btnClose").PerformClick();
                    Assert.True(closed);
                    Assert.False(form.Visible);
                    return ret;
                }
            });
            // Five rows are expected, in the order the grid lists them.
            Assert.Equal(new[] { "|0.8", "0.5|0.8", "0.33|0.8", "0.25|1.0", "0.125|1.6" }, rows);
        }

        [Fact]
        public void AccidentStatusPlugin_ReadsItsStringTableInBothLanguages()
        {
            // The string table is read by section name and entry number in each language, and the
            // texts must match the table exactly.
            var res = Ralvero.VALVARIO.McAccidentStatusPlugin.ViewerPlugin.ResStr;
            Assert.Equal("[ERR] Viewer is not open...", res.Get("ViewerPlugin", 1, ResString.English));
            Assert.Equal("機械別事故統計の参照", res.Get("McAccidentStatusForm", 1, ResString.Japanese));
        }
        #endregion

        /// <summary>
        /// The first button captioned OK at any level of the form.
        /// </summary>
        static Button OkButton(Form form) => PluginsBUi.All<Button>(form).First(x => x.Text == "OK");

        /// <summary>Ticks the rows of a list dialog (KmListSelectForm) and presses OK.</summary>
        static PluginsBUi.Step PickFromList(params int[] rows) => PluginsBUi.On<KmListSelectForm<MachineInfo>>(f =>
        {
            // Unlike Pick, rows are only ticked by index, so rows ticked beforehand stay ticked.
            var list = PluginsBUi.All<CheckedListBox>(f).Single();
            foreach (var row in rows) list.SetItemChecked(row, true);
            OkButton(f).PerformClick();
        });

        #region 005 transfer-robot links
        /// <summary>Enters a value as the user does: the text, then the focus leaves the box.</summary>
        static void Enter(Control box, string text)
        {
            // Setting Text alone does not raise Validated. The protected OnValidated is called
            // through reflection, so the handlers that copy the box's value into the edited link
            // run as they do when the focus leaves.
            box.Text = text;
            typeof(Control).GetMethod("OnValidated", System.Reflection.BindingFlags.NonPublic | System.Reflection.BindingFlags.Instance).Invoke(box, new object[] { EventArgs.Empty });
        }

        [Fact]
        public void TransferLink_IsAddedFromItsWindowShownWithItsRobotsStateEditedAndDeleted()
        {
            // Reads the one stored link and parses its configuration text. Single also checks that
            // the later edit replaced the link instead of adding a second one.
            Ralvero.VALVARIO.TransferRobotArmLinkPlugin.TransferLinkInfoConfig Saved() => Ralvero.VALVARIO.TransferRobotArmLinkPlugin.TransferLinkInfoConfig.FromConfigString(_service.SearchTransferLinkInfo(new SearchTransferLinkInfoArgs()).Single().Config);
            var saved = new List<Ralvero.VALVARIO.TransferRobotArmLinkPlugin.TransferLinkInfoConfig>();
            var shown = new List<string>();
            PluginsBUi.Run(() =>
                {
                    // The password comes first here, answered by the AdminPassword step.
                    PluginsBViewer.RunMenuItem(Ralvero.VALVARIO.TransferRobotArmLinkPlugin.ViewerPlugin.MenuId);
                    var form = PluginsBViewer.Window<Ralvero.VALVARIO.TransferRobotArmLinkPlugin.TransferRobotArmLinkForm>();
                    // List buttons are found among the visible ones by their caption, taken from
                    // the plug-in's string table (ConfigListCtrl, entry no).
                    Button ListButton(int no) => PluginsBUi.All<Button>(form).Single(x => x.Visible && x.Text == Ralvero.VALVARIO.TransferRobotArmLinkPlugin.ViewerPlugin.ResStr.Get("ConfigListCtrl", no));
                    void Finish()
                    {
                        // The end button saves the edit; the short pump lets its confirmation and
                        // the list refresh finish before the server is read.
                        PluginsBUi.Find<Button>(form, "btnEnd").PerformClick();
                        PluginsBUi.Pump(5);
                    }

                    // Entry 3's button starts a new link. The two Pick steps answer the choices it
                    // opens, the robot first and then both lathes.
                    ListButton(3).PerformClick();
                    Enter(PluginsBUi.Find<TextBox>(form, "txtInfoName"), "Line A");
                    Enter(PluginsBUi.Find<Control>(form, "numPreMoveTime"), "5");
                    var machines = PluginsBUi.Find<DataGridView>(form, "dgvMcList");
                    // Selecting a machine row makes the station box edit that machine: row 0 gets
                    // station 2 and row 1 station 3, which the final assertions expect on MC1 and
                    // MC2.
                    foreach (var (row, station) in new[] { (0, "2"), (1, "3") })
                    {
                        machines.Rows[row].Selected = true;
                        Enter(PluginsBUi.Find<Control>(form, "numWaitStationNo"), station);
                    }
                    Finish();
                    // The first saved state: pre-move time 5, stations 2 and 3.
                    saved.Add(Saved());

                    // The robot's logger reports its state; the list's refresh shows it with the link.
                    _server.Host.Service.UpdateTransferState(_service.LoginKey, new UpdateTransferStateArgs()
                    {
                        States = new List<TransferRobotArmStateInfo>()
                        {
                            new TransferRobotArmStateInfo()
                            {
                                // The state is reported for ROBOT1, the robot the link was made
                                // for, with the station and program the labels must show.
                                McId = "ROBOT1",
                                Detail = new TransferRobotArmStateDetail()
                                {
                                    TransferRobotState = new TransferRobotState() { IsOnline = true, OperationType = OperationType.MoveToStation, CurrentStationNo = 3 },
                                    RobotArmState = new RobotArmState() { IsOnline = true, ExecPrgName = "PRG1", IsPegExec = true },
                                },
                            },
                        },
                    });
                    // Entry 6's button refreshes the list; its row is then selected so the detail
                    // labels show the link.
                    ListButton(6).PerformClick();
                    PluginsBUi.All<DataGridView>(form.ListCtrl).Single().Rows[0].Selected = true;
                    // The link's name, the current station and the arm's program, as the window
                    // shows them.
                    shown.AddRange(new[] { "lblConfigName", "lblCureentStation", "lblArmExecPg" }.Select(x => PluginsBUi.Find<Label>(form, x).Text));

                    // Entry 4's button edits the selected link, and only the pre-move time
                    // changes, to 7.
                    ListButton(4).PerformClick();
                    Enter(PluginsBUi.Find<Control>(form, "numPreMoveTime"), "7");
                    Finish();
                    saved.Add(Saved());

                    PluginsBUi.All<DataGridView>(form.ListCtrl).Single().Rows[0].Selected = true;
                    // Entry 5's button deletes the selected row. The three message-box steps, Yes,
                    // Yes and OK, are answered in the order their boxes appear across the whole
                    // body.
                    ListButton(5).PerformClick();
                    form.Close();
                },
                PluginsBViewer.AdminPassword,
                PluginsBViewer.Pick("Robot 1"),
                PluginsBViewer.Pick("Lathe 1", "Lathe 2"),
                PluginsBUi.OnMsgBox(MsgBoxButtons.Yes),
                PluginsBUi.OnMsgBox(MsgBoxButtons.Yes),
                PluginsBUi.OnMsgBox(MsgBoxButtons.OK));

            // The labels showed the link's name, station 3 and PRG1.
            Assert.Equal(new[] { "Line A", "3", "PRG1" }, shown);
            Assert.Equal(new double[] { 5, 7 }, saved.Select(x => x.PreMovementMinForStop));
            Assert.Equal(new[] { 2, 3 }, new[] { "MC1", "MC2" }.Select(x => saved[0].McConfigs[x].StandbyStationNo));
            // The delete left no link on the server.
            Assert.Empty(_service.SearchTransferLinkInfo(new SearchTransferLinkInfoArgs()));
        }

        [Fact]
        public void TransferLinkEditPage_ListsMissingEntriesAndSavesOnlyAfterConfirming()
        {
            // The sequence is driven directly, without the menu or its password step.
            var seq = new Ralvero.VALVARIO.TransferRobotArmLinkPlugin.TransferRobotArmLinkSeq();
            var message = "";
            PluginsBUi.Run(() =>
                {
                    seq.Refresh();
                    using (var form = new Ralvero.VALVARIO.TransferRobotArmLinkPlugin.TransferRobotArmLinkForm(seq))
                    {
                        form.Show();
                        // AddStart opens the robot and machine lists, answered by the PickFromList
                        // steps: the first row, then the first two rows.
                        Assert.True(seq.AddStart(form));
                        form.ShowEdit();
                        Application.DoEvents();
                        var btnEnd = PluginsBUi.Find<Button>(form, "btnEnd");
                        // No name and no standby stations: refused with every missing entry.
                        btnEnd.PerformClick();
                        // The refused save stores nothing. The step that reads the message box
                        // closes it instead of clicking a button.
                        Assert.Empty(_service.SearchTransferLinkInfo(new SearchTransferLinkInfoArgs()));

                        // A name and standby station 1 on every machine fill all the missing
                        // entries.
                        seq.EditSeq.EditLinkInfo.InfoName = "Line B";
                        foreach (var mc in seq.EditSeq.EditLinkInfo.McConfigs.Values) mc.StandbyStationNo = 1;
                        btnEnd.PerformClick();
                        // After the confirmation is answered Yes, the edit ends and EditSeq is
                        // null.
                        Assert.Null(seq.EditSeq);
                    }
                },
                PickFromList(0),
                PickFromList(0, 1),
                new PluginsBUi.Step()
                {
                    IsFor = f => f.GetType().Name == "MsgBoxForm",
                    Act = f => { message = string.Join("\n", PluginsBUi.All<Label>(f).Select(x => x.Text)); f.Close(); },
                },
                PluginsBUi.OnMsgBox(MsgBoxButtons.Yes));

            // The missing-entry texts are checked in the table's Japanese: one line for the name,
            // and one line per lathe that starts with the lathe's name.
            Assert.Contains("設定名称が入力されていません。", message);
            Assert.Contains("Lathe 1 : 待機ステーションNoが入力されていません。", message);
            Assert.Contains("Lathe 2 : 待機ステーションNoが入力されていません。", message);
            var saved = _service.SearchTransferLinkInfo(new SearchTransferLinkInfoArgs()).Single();
            Assert.Equal("Line B", saved.InfoName);
            // The saved link is removed at once.
            _service.DeleteTransferLinkInfo(new DeleteTransferLinkInfoArgs() { InfoIds = new List<string>() { saved.Id } });
        }
        #endregion

        #region 008 spare parts
        /// <summary>
        /// The part dialog's first text box takes the name. Of its numeric boxes, in the order All
        /// finds them, the second is the stock and the third the maximum stock.
        /// </summary>
        static PluginsBUi.Step FillPart(string name, int stock, int maxStock) => PluginsBUi.On<Ralvero.VALVARIO.ManageSpareParts.Forms.ExpendablePartsInfoVariableForm>(f =>
        {
            PluginsBUi.All<TextBox>(f).First().Text = name;
            var nums = PluginsBUi.All<NumericUpDown>(f).ToList();
            nums[1].Value = stock;
            nums[2].Value = maxStock;
            OkButton(f).PerformClick();
        });

        /// <summary>
        /// The storing or retrieving dialog has a single numeric box, the count.
        /// </summary>
        static PluginsBUi.Step Count(int count) => PluginsBUi.On<Ralvero.VALVARIO.ManageSpareParts.Forms.StoringOrRetrievingForm>(f =>
        {
            PluginsBUi.All<NumericUpDown>(f).Single().Value = count;
            OkButton(f).PerformClick();
        });

        [Fact]
        public void SpareParts_AnAddedPartIsEditedAndStockedAndAnotherIsAdded()
        {
            var rows = "";
            PluginsBUi.Run(() =>
                {
                    PluginsBViewer.RunMenuItem(Ralvero.VALVARIO.ManageSpareParts.ViewerPlugin.MenuId);
                    var form = PluginsBViewer.Window<Ralvero.VALVARIO.ManageSpareParts.Forms.ManageSparePartsForm>();
                    // Buttons are found by their caption, taken from the plug-in's string table
                    // for ManageSparePartsForm.
                    Button Button(int no) => PluginsBUi.All<Button>(form).Single(x => x.Text == Ralvero.VALVARIO.ManageSpareParts.ViewerPlugin.ResStr.Get("ManageSparePartsForm", no));
                    var grid = PluginsBUi.All<DataGridView>(form).Single();
                    // The grid read as "name:stock" per row, joined by "|".
                    string Rows() => string.Join("|", grid.Rows.Cast<DataGridViewRow>().Select(r => r.Cells["PartsName"].Value + ":" + r.Cells["Stock"].Value));
                    // Entry 4's button adds Filter with stock 2. With its row selected, entry 5's
                    // button opens it again, and it is saved as Filter F with the stock unchanged.
                    Button(4).PerformClick();
                    grid.Rows[0].Selected = true;
                    Button(5).PerformClick();
                    Assert.Equal("Filter F:2", Rows());
                    // The row's storing cell.
                    typeof(DataGridView).GetMethod("OnCellClick", System.Reflection.BindingFlags.NonPublic | System.Reflection.BindingFlags.Instance)
                        .Invoke(grid, new object[] { new DataGridViewCellEventArgs(grid.Columns["StoringImg"].Index, 0) });
                    // Another add, Belt with stock 1 and maximum 0, makes a second row.
                    Button(4).PerformClick();
                    rows = Rows();
                    form.Close();
                },
                FillPart("Filter", 2, 5),
                FillPart("Filter F", 2, 5),
                Count(2),
                FillPart("Belt", 1, 0));
            // The edited part with its stored count, then the new one.
            Assert.Equal("Filter F:4|Belt:1", rows);
        }

        [Fact]
        public void SpareParts_AnEditOverAnotherEditAsksBeforeOverwriting()
        {
            PluginsBUi.Run(() =>
                {
                    // ShowForm opens the window without the menu; AddParts adds Belt with stock 1
                    // through the first FillPart.
                    var seq = new Ralvero.VALVARIO.ManageSpareParts.ManageSparePartsSeq();
                    seq.ShowForm();
                    Assert.True(seq.AddParts());
                    seq.Search();
                    // Single works because the constructor emptied the store, so the new part is
                    // the only one.
                    var id = seq.SearchedInfos.Keys.Single();
                    // Changed elsewhere after it was read.
                    _server.Host.Service.StoreOrRetrieveExpendableParts(_service.LoginKey, new StoreOrRetrieveExpendablePartsArgs() { ExpendableId = id, Count = 1, IsStoring = true });

                    // Declined: nothing is sent, the part shows the server's values.
                    Assert.True(seq.EditOrView(id));
                    // The edit to Belt M with stock 9 was declined at the question. The part keeps
                    // the name Belt and shows the server's stock 2: the 1 added plus the 1 stored.
                    Assert.Equal("Belt", seq.SearchedInfos[id].PartsName);
                    Assert.Equal(2, seq.SearchedInfos[id].Stock);
                    // Changed again; accepted: the edit overwrites it.
                    _server.Host.Service.StoreOrRetrieveExpendableParts(_service.LoginKey, new StoreOrRetrieveExpendablePartsArgs() { ExpendableId = id, Count = 1, IsStoring = true });
                    // The second store makes the server's stock 3. Answering Yes saves Belt L with
                    // stock 9 over it.
                    Assert.True(seq.EditOrView(id));
                    Assert.Equal("Belt L", seq.SearchedInfos[id].PartsName);
                    Assert.Equal(9, seq.SearchedInfos[id].Stock);
                    // Delete is expected to succeed with no further step answered.
                    Assert.True(seq.Delete(id));
                    PluginsBViewer.Window<Ralvero.VALVARIO.ManageSpareParts.Forms.ManageSparePartsForm>().Close();
                },
                FillPart("Belt", 1, 0),
                FillPart("Belt M", 9, 0),
                PluginsBUi.OnMsgBox(MsgBoxButtons.No),
                FillPart("Belt L", 9, 0),
                PluginsBUi.OnMsgBox(MsgBoxButtons.Yes));
        }

        [Fact]
        public void SpareParts_TheStockTypedIntoItsBoxIsKept()
        {
            PluginsBUi.Run(() =>
                {
                    PluginsBViewer.RunMenuItem(Ralvero.VALVARIO.ManageSpareParts.ViewerPlugin.MenuId);
                    var form = PluginsBViewer.Window<Ralvero.VALVARIO.ManageSpareParts.Forms.ManageSparePartsForm>();
                    PluginsBUi.All<Button>(form).Single(x => x.Text == Ralvero.VALVARIO.ManageSpareParts.ViewerPlugin.ResStr.Get("ManageSparePartsForm", 4)).PerformClick();
                    form.Close();
                    return true;
                },
                PluginsBUi.On<Ralvero.VALVARIO.ManageSpareParts.Forms.ExpendablePartsInfoVariableForm>(f =>
                {
                    PluginsBUi.All<TextBox>(f).First().Text = "Gasket";
                    // Typed into the stock box's text, as a user types it (not set through Value).
                    PluginsBUi.All<TextBox>(PluginsBUi.All<NumericUpDown>(f).ElementAt(1)).Single().Text = "6";
                    OkButton(f).PerformClick();
                }));
            // Read from the server rather than the window: the typed text must reach the saved
            // stock.
            var key = new ExpectablePartsKey() { Country = "JP", Company = "Ralvero", Factory = "F1", UserId = "ADMIN" };
            var part = _server.Host.Service.SearchDwhExpendablePartsInfos(_service.LoginKey, new ExpendablePartsInfoSearchCondition() { Keys = new List<ExpectablePartsKey>() { key } }).Single();
            Assert.Equal(6, part.Stock);
        }
        #endregion

        #region 009 tool life monitor
        [Fact]
        public void ToolLifeMonitor_KeepsEachMachinesMostUsedToolsWithALifeInOneRowPerPath()
        {
            // MC1 gets 101 tools, each with a life of 100 and tool i used i, so tool 1 is the
            // least used.
            _server.Host.Service.ToolLifeUpdate(_service.LoginKey, "MC1", Enumerable.Range(1, 101).Select(i => new ToolLife() { McId = "MC1", ToolNo = i, DisplayConfigLifeValue = 100, CurrentLifeValue = i }).ToList());
            // On MC2, tool 1 counts, tool 2 has no configured life and tool 3 is on path 1.
            _server.Host.Service.ToolLifeUpdate(_service.LoginKey, "MC2", new List<ToolLife>()
            {
                new ToolLife() { McId = "MC2", ToolNo = 1, DisplayConfigLifeValue = 100, CurrentLifeValue = 50 },
                new ToolLife() { McId = "MC2", ToolNo = 2, DisplayConfigLifeValue = 0, CurrentLifeValue = 10 },
                new ToolLife() { McId = "MC2", ToolNo = 3, DisplayConfigLifeValue = 100, CurrentLifeValue = 90, PathNo = 1 },
            });
            // The finally empties both machines' tool lives, so other tests see none.
            try
            {
                PluginsBUi.Run(() =>
                {
                    var seq = new Ralvero.VALVARIO.ToolLifeMonitor.ToolMonitorSeq();
                    // The sequence lists both lathes but not the robot.
                    Assert.Equal(new[] { "MC1", "MC2" }, seq.Mcs.Select(x => x.McId).OrderBy(x => x));
                    seq.Config.SelectedMcs = new List<string>() { "MC1", "MC2" };
                    seq.RefreshToolLifeList();
                    // Rows are keyed by machine and path number.
                    var rows = seq.CreateDgvDatas().ToDictionary(x => (x.Key.McInfo.McId, x.Key.PathNo), x => x.Value);
                    Assert.Equal(new[] { ("MC1", 0), ("MC2", 0), ("MC2", 1) }, rows.Keys.OrderBy(x => x.Item1).ThenBy(x => x.Item2));
                    // MC1 is cut to one page of PageToolLimit tools keeping the most used ones, so
                    // tool 1 is dropped.
                    Assert.Equal(Ralvero.VALVARIO.KMLib.ToolRelated.Tools.PageToolLimit, rows[("MC1", 0)].Count);
                    Assert.DoesNotContain(rows[("MC1", 0)], x => x.ToolNo == 1);
                    // Tool 2, with a life of 0, is left out; tool 3 goes to the row of path 1.
                    Assert.Equal(new[] { 1 }, rows[("MC2", 0)].Select(x => x.ToolNo));
                    Assert.Equal(new[] { 3 }, rows[("MC2", 1)].Select(x => x.ToolNo));
                    // For MC2, GetTargetToolLife is expected to return tool 1 only.
                    Assert.Equal(new[] { 1 }, seq.GetTargetToolLife("MC2").Select(x => x.ToolNo));
                });
            }
            finally
            {
                _server.Host.Service.ToolLifeUpdate(_service.LoginKey, "MC1", new List<ToolLife>());
                _server.Host.Service.ToolLifeUpdate(_service.LoginKey, "MC2", new List<ToolLife>());
            }
        }

        [Fact]
        public void ScheduleForecast_RepeatsTheMostFrequentRunWithTheMedianStopFromTheRunningOne()
        {
            var now = DateTime.Now;
            var ends = new List<ProcessEnd>();
            // Two runs of another process the day before, from 8 o'clock (the server sums the stops per day: no run over midnight).
            for (var k = 0; k < 2; k++)
            {
                // Two P2 runs of 60 minutes each, two days back, starting 70 minutes apart from
                // 8:00.
                var start = DateTime.Today.AddDays(-2).AddHours(8).AddMinutes(k * 70);
                ends.Add(new ProcessEnd() { McId = "MC1", StartDate = start, EndDate = start.AddMinutes(60), CycleTime = 60, WorkPartsNo = "P2", ProcessName = "OP20", MainPrgNo = "O200" });
            }
            // Ten 30-minute runs with 10-minute stops.
            for (var k = 0; k < 10; k++)
            {
                // Yesterday's P1 runs start every 40 minutes from 8:00 and each lasts 30 minutes,
                // so the last one (k = 9) starts at 14:00.
                var start = DateTime.Today.AddDays(-1).AddHours(8).AddMinutes(k * 40);
                ends.Add(new ProcessEnd() { McId = "MC1", StartDate = start, EndDate = start.AddMinutes(30), CycleTime = 30, WorkPartsNo = "P1", ProcessName = "OP10", MainPrgNo = "O100" });
            }
            _server.Host.Service.UpdateDwhProcessEnds(_service.LoginKey, ends);
            // MC1 has been cutting P1 for the last 5 minutes; that run is the first bar of the
            // forecast.
            var running = now.AddMinutes(-5);
            _server.Host.Service.SetMcStateDetails(_service.LoginKey, new McStateDetail() { McId = "MC1", StartDate = running, State = (int)OperationType.Cut, PartsNum = "P1", ProcessName = "OP10", MainProgramNo = "O100" });
            // Lathe 1 has no registered schedule; its logger registers it as a machine of repeated work (forecast).
            var lathe1 = PluginsBViewer.Machine("MC1", "Lathe 1");
            lathe1.SameWorkProcessMc = true;
            _service.UpdateMcList(new List<MachineInfoKey>() { lathe1 });
            // The machine list is read again so the viewer sees the flag.
            Kmv.DbManager.GetMcList(true);

            PluginsBUi.Run(() =>
                {
                    PluginsBViewer.RunMenuItem(Ralvero.VALVARIO.ToolLifeMonitor.ViewerPlugin.MenuId);
                    var form = PluginsBViewer.Window<Ralvero.VALVARIO.ToolLifeMonitor.Forms.MonitorForm>();
                    // MonitorForm entry 2's button opens the machine choice, answered by Pick for
                    // both lathes.
                    PluginsBUi.All<Button>(form).Single(x => x.Text == Ralvero.VALVARIO.ToolLifeMonitor.ViewerPlugin.ResStr.Get("MonitorForm", 2)).PerformClick();
                    // The window's non-public _seq field is read through reflection to check the
                    // bars it computed.
                    var seq = (Ralvero.VALVARIO.ToolLifeMonitor.ToolMonitorSeq)typeof(Ralvero.VALVARIO.ToolLifeMonitor.Forms.MonitorForm)
                        .GetField("_seq", System.Reflection.BindingFlags.NonPublic | System.Reflection.BindingFlags.Instance).GetValue(form);
                    var bars = seq.ChartsSeq.GetScheduleBars("MC1");
                    // P1 ran ten times against P2's two, so the P1 run repeats. Each bar lasts 30
                    // minutes and starts 40 minutes after the one before (30 plus the median stop
                    // of 10), and one of them starts at the running run's start.
                    Assert.All(bars, x => Assert.Equal(30, (x.ProcessEnd - x.ProcessStart).TotalMinutes, 6));
                    Assert.All(bars.Zip(bars.Skip(1), (a, b) => (b.ProcessStart - a.ProcessStart).TotalMinutes), x => Assert.Equal(40, x, 6));
                    Assert.Contains(bars, x => x.ProcessStart == running);
                    Assert.True(bars.All(x => x.IsCalcSchedule));

                    // The chart's first row (Lathe 1) has its forecast bars right of the names.
                    var chart = PluginsBUi.All<Panel>(form).Single(x => x.GetType().Name == "DoubleBufferPanel");
                    // The chart panel is drawn to a bitmap of its own size.
                    using (var bmp = new System.Drawing.Bitmap(chart.Width, chart.Height))
                    {
                        chart.DrawToBitmap(bmp, new System.Drawing.Rectangle(0, 0, bmp.Width, bmp.Height));
                        // The colour two pixels from the right edge at height 60 is taken as the
                        // background.
                        var background = bmp.GetPixel(chart.Width - 2, 60);
                        // On the first row's line y = 16, from x = 170 up to 10 pixels before the
                        // right edge, pixels that are neither background nor red are counted as
                        // bars; more than 20 are required.
                        var barPixels = Enumerable.Range(170, chart.Width - 180).Count(x => bmp.GetPixel(x, 16) != background && bmp.GetPixel(x, 16).ToArgb() != System.Drawing.Color.Red.ToArgb());
                        Assert.True(barPixels > 20, $"{barPixels} pixels of bars");
                    }
                    form.Close();
                },
                PluginsBViewer.Pick("Lathe 1", "Lathe 2"));
        }

        [Fact]
        public void ToolLifeReset_IsEnabledOnlyAfterConfirming()
        {
            PluginsBUi.Run(() =>
                {
                    var seq = new Ralvero.VALVARIO.ToolLifeMonitor.ToolMonitorSeq();
                    // The first enabling is answered Cancel and leaves reset disabled; the second
                    // is answered OK and enables it.
                    seq.SetToolLifeResetEnabled(true);
                    Assert.False(seq.ToolLifeResetEnabled);
                    seq.SetToolLifeResetEnabled(true);
                    Assert.True(seq.ToolLifeResetEnabled);
                    // Disabling must ask nothing: no step is left, so a dialog here would stay
                    // open until the 90 s limit failed the test.
                    seq.SetToolLifeResetEnabled(false);
                    Assert.False(seq.ToolLifeResetEnabled);
                },
                PluginsBUi.On<Ralvero.VALVARIO.ToolLifeMonitor.Forms.ToolLifeResetEnabledForm>(f => PluginsBUi.All<Button>(f).First(x => x.Text == "Cancel").PerformClick()),
                PluginsBUi.On<Ralvero.VALVARIO.ToolLifeMonitor.Forms.ToolLifeResetEnabledForm>(f => OkButton(f).PerformClick()));
        }
        #endregion

        #region 023 operation forecast, process-model editor
        /// <summary>
        /// Turns (seconds, pause) pairs into model steps numbered 1, 2, 3… with block numbers 10,
        /// 20, 30… and PauseFactor 1 on pauses. All steps share the process P1 OP10 O100 and the
        /// given GUID and start.
        /// </summary>
        static List<McProcessModelInfo> Model(string mcId, string guid, DateTime start, params (double seconds, bool pause)[] steps)
            => steps.Select((x, i) => new McProcessModelInfo()
            {
                McId = mcId, PartsNum = "P1", ProcessName = "OP10", MainPrgNo = "O100", ProcessGuid = guid, ProcessStartDate = start,
                ExecOrder = i + 1, Duration = x.seconds, IsPauseData = x.pause, PauseFactor = x.pause ? 1 : 0, PrgNo = "O100", BlockNo = 10 * (i + 1),
            }).ToList();

        [Fact]
        public void OperationForecast_PutsTheMachineThatStopsFirstFirstAndListsItsWork()
        {
            var now = DateTime.Now;
            // MC1: 10 min processing, a 2 min stop, 5 min processing; MC2: 1 min, 1 min stop, 1 min.
            _server.Host.Service.AddMcProcessModelForLogger(_service.LoginKey, Model("MC1", "G1", now.AddDays(-1), (600, false), (120, true), (300, false)));
            _server.Host.Service.AddMcProcessModelForLogger(_service.LoginKey, Model("MC2", "G2", now.AddDays(-1), (60, false), (60, true), (60, false)));
            // MC1 is 5 minutes into its 10-minute processing, so it stops in 5 minutes. MC2 is 30
            // s into its 1-minute processing, so it stops in 30 s.
            _server.Host.Service.SetMcStateDetails(_service.LoginKey, new McStateDetail() { McId = "MC1", StartDate = now.AddMinutes(-5), State = (int)OperationType.Cut, PartsNum = "P1", ProcessName = "OP10", MainProgramNo = "O100" });
            _server.Host.Service.SetMcStateDetails(_service.LoginKey, new McStateDetail() { McId = "MC2", StartDate = now.AddSeconds(-30), State = (int)OperationType.Cut, PartsNum = "P1", ProcessName = "OP10", MainProgramNo = "O100" });

            var names = new List<string>();
            var works = new List<string>();
            PluginsBUi.Run(() =>
                {
                    PluginsBViewer.RunMenuItem(Ralvero.VALVARIO.OperationForecastPlugin.ViewerPlugin.OperationForecastMenuId);
                    var form = PluginsBViewer.Window<Ralvero.VALVARIO.OperationForecastPlugin.OperationForecast.OperationForecastForm>();
                    var select = PluginsBUi.Find<Button>(form, "btnMcSelect");
                    Assert.True(select.Visible, "the machine choice is hidden");
                    select.PerformClick();
                    PluginsBUi.Pump(10);
                    // Machine names in the order shown, from top to bottom by screen position.
                    names.AddRange(PluginsBUi.All<Label>(form).Where(x => x.Name == "lblMcName" && x.Visible).OrderBy(x => x.PointToScreen(System.Drawing.Point.Empty).Y).Select(x => x.Text));
                    var grid = PluginsBUi.All<DataGridView>(PluginsBUi.All<Ralvero.VALVARIO.OperationForecastPlugin.OperationForecast.WorkScheduleCtrl>(form).Single()).Single();
                    // Each work row as column 0 and column 2: a time "MM/dd HH:mm", then a machine
                    // name.
                    works.AddRange(grid.Rows.Cast<DataGridViewRow>().Select(r => r.Cells[0].Value + " " + r.Cells[2].Value));
                    form.Close();
                },
                PluginsBViewer.Pick("Lathe 1", "Lathe 2"));

            // Lathe 2 stops in half a minute, Lathe 1 in five; the work list is in time order, Lathe 2's stop first.
            Assert.Equal(new[] { "Lathe 2", "Lathe 1" }, names);
            // The first row is Lathe 2's stop, 30 s from now, formatted to the minute.
            Assert.Equal(now.AddSeconds(30).ToString("MM/dd HH:mm") + " Lathe 2", works.First());
            // The first 11 characters are the "MM/dd HH:mm" time, so ordering by them must leave
            // the list unchanged.
            Assert.Equal(works.OrderBy(x => x.Substring(0, 11)), works);
        }

        /// <summary>A dashboard plug-in that keeps the apps added to it.</summary>
        public class DashboardPlugin : Ralvero.VALVARIO.ViewerPluginBase.ViewerPluginBase
        {
            /// <summary>
            /// Records every app type added to it, in order.
            /// </summary>
            public List<DashboardAppType> Added { get; } = new List<DashboardAppType>();
            public override string Name => "Dashboard";
            public void AddDashboardApp(DashboardAppType type) => Added.Add(type);
        }

        [Fact]
        public void OperationForecast_AddsItselfToTheDashboard()
        {
            var dashboard = new DashboardPlugin();
            // Added to the manager's plug-in list so the forecast's dashboard button has a
            // dashboard to add to; the finally removes it again.
            Kmv.PluginMng.Plugins.Add(dashboard);
            try
            {
                PluginsBUi.Run(() =>
                {
                    PluginsBViewer.RunMenuItem(Ralvero.VALVARIO.OperationForecastPlugin.ViewerPlugin.OperationForecastMenuId);
                    var form = PluginsBViewer.Window<Ralvero.VALVARIO.OperationForecastPlugin.OperationForecast.OperationForecastForm>();
                    // The edit-dashboard control holds a single button, which adds the forecast
                    // app.
                    PluginsBUi.All<Button>(PluginsBUi.Find<Ralvero.VALVARIO.KMLib.AppDashBoards.EditDashboardCtrl>(form, "editDashboardCtrl")).Single().PerformClick();
                    form.Close();
                });
            }
            finally
            {
                Kmv.PluginMng.Plugins.Remove(dashboard);
            }
            // Exactly one app was added, OperationForecast.
            Assert.Equal("OperationForecast", dashboard.Added.Single().ToString());
        }

        [Fact]
        public void PauseHistogram_SpreadsThePausesOverSturgesBinsOfWholeMinutes()
        {
            var vm = new Ralvero.VALVARIO.OperationForecastPlugin.McProcessModelEdit.ModelEditFormVM();
            // A 60 s step and a 30 s pause; the pause, ExecOrder 2, is selected.
            vm.ProcessModel = new Ralvero.VALVARIO.KMLib.OperationForecasts.McProcessModel(Model("MC1", "G1", DateTime.Today, (60, false), (30, true)));
            vm.SelectedExecOrder = 2;
            var times = new[] { 2.3, 4, 5.5, 7, 8.2, 10, 12.5, 14, 16, 17.8 };
            vm.ProcessPauseDic[2] = times.Select(x => (IProcessPause)new ProcessPause() { McId = "MC1", PauseTime = x }).ToList();

            // Returns the bin labels and the count per bin.
            var (labels, counts) = vm.CreatePauseHistogramData();

            // 10 pauses: 1 + log2(10) → 5 bins; 2..18 over 5 → 3 minutes a bin, one more bin on each side (the lower clamped at 0).
            Assert.Equal(7, labels.Count);
            Assert.Equal(times.Length, counts.Sum());
            // The counts fit 3-minute bins from 0: 0–3 holds 2.3; 3–6 holds 4 and 5.5; 6–9 holds 7
            // and 8.2; 9–12 holds 10; 12–15 holds 12.5 and 14; 15–18 holds 16 and 17.8; 18–21
            // holds none.
            Assert.Equal(new[] { 1, 2, 2, 1, 2, 2, 0 }, counts);
            // With no step selected there is nothing to spread.
            vm.SelectedExecOrder = -1;
            Assert.Empty(vm.CreatePauseHistogramData().rangeStrList);
        }

        [Fact]
        public void ProcessModelEditor_SavesAnEditedModelBesideTheOriginalAndAsksWhichToEdit()
        {
            // A process of its own (the server keeps the other tests' models).
            var model = Model("MC1", "G9", DateTime.Now.AddDays(-1), (600, false), (120, true), (300, false));
            // Part P9 and process OP90 keep this model apart from the P1 OP10 models the forecast
            // test left on the server.
            model.ForEach(x => { x.PartsNum = "P9"; x.ProcessName = "OP90"; });
            _server.Host.Service.AddMcProcessModelForLogger(_service.LoginKey, model);
            // Each call makes a new ViewerPlugin and returns its config's ModelEdit; the machine
            // is set to Lathe 1 and the process left empty, to be chosen.
            ViewerPlugin_ModelEdit().Mc = new MachineInfo() { McId = "MC1", Name = "Lathe 1" };
            ViewerPlugin_ModelEdit().Process = new PipeProcessInfo();
            PluginsBUi.Run(() =>
                {
                    var seq = new Ralvero.VALVARIO.OperationForecastPlugin.McProcessModelEdit.ModelEditSeq();
                    seq.Init();
                    // SelectModel opens the process choice, where the first step picks the entry
                    // starting with P9.
                    seq.SelectModel();
                    Assert.Equal("P9", seq.Config.Process.PartsNum);
                    seq.Refresh();
                    // 600 + 120 + 300 = 1020 s.
                    Assert.Equal(1020, seq.ViewModel.ProcessModel.Duration);
                    // The second step, the 120 s pause, is set to 180 s and saved as an edited
                    // model: 600 + 180 + 300 = 1080 s.
                    seq.ChangeSelectedModelInfo(seq.ViewModel.ProcessModel.Items[1]);
                    seq.ViewModel.SelectedModelInfo.Duration = 180;
                    seq.UpdateMcProcessModel();
                    Assert.Equal(1080, seq.ViewModel.ProcessModel.Duration);
                    // Original and edited are there now: the editor asks which to edit.
                    seq.Refresh();
                    // Refresh brings up the choice between original and edited, answered by the
                    // On<Form> step with index 0, so the original's 1020 s is back. Because
                    // On<Form> matches any modal window, that step must stay last.
                    Assert.Equal(1020, seq.ViewModel.ProcessModel.Duration);
                    seq.Term();
                },
                PluginsBUi.On<KmSelectForm<(int ExecOrder, McProcessModelInfo ProcessModelInfo, PipeProcessInfo ProcessInfo)>>(f =>
                {
                    var list = PluginsBUi.All<ListBox>(f).Single();
                    list.SelectedIndex = list.Items.Cast<object>().ToList().FindIndex(x => x.ToString().StartsWith("P9"));
                    OkButton(f).PerformClick();
                }),
                PluginsBUi.On<Form>(f =>
                {
                    // Original first, edited second.
                    PluginsBUi.All<ListBox>(f).Single().SelectedIndex = 0;
                    OkButton(f).PerformClick();
                }));
            // The server now holds an edited item whose duration is 180.
            Assert.Contains(_server.Host.Service.GetMcProcessModelInfos(_service.LoginKey, new SearchMcProcessModelInfoArgs() { McIds = new List<string>() { "MC1" } }), x => x.Edited && x.Duration == 180);
        }

        /// <summary>
        /// Reads ModelEdit from the Config of a newly made ViewerPlugin.
        /// </summary>
        static Ralvero.VALVARIO.OperationForecastPlugin.McProcessModelEdit.ModelEditConfig ViewerPlugin_ModelEdit()
            => ((Ralvero.VALVARIO.OperationForecastPlugin.Config)new Ralvero.VALVARIO.OperationForecastPlugin.ViewerPlugin().GetConfig()).ModelEdit;
        #endregion
        #region 001 cut result overlay
        /// <summary>A run of MC2 as its logger leaves it on the server: ten samples 100 ms apart, two blocks of the program (tool 1, then 2).</summary>
        static void WriteRun(DateTime start, string program, int secondBlock, float offset)
        {
            // The files go under KmsFiles in the current directory: MC2/CutResult/<start as
            // yyyyMMddHHmmss>/trend.csv.
            var dir = System.IO.Path.Combine(System.IO.Path.GetFullPath("KmsFiles"), "MC2", "CutResult", start.ToString("yyyyMMddHHmmss"));
            System.IO.Directory.CreateDirectory(dir);
            var lines = new List<string>() { "Date,Path,PrgName,BlockNo,SPWG,FDMD,ToolNo" };
            for (var i = 0; i < 10; i++)
            {
                // Samples 0–4 are block 1 with tool 1, and samples 5–9 are secondBlock with tool
                // 2; SPWG is offset + i and FDMD is always 500. Example: offset 20 at sample 5
                // writes SPWG 25 in secondBlock with tool 2.
                var block = i < 5 ? 1 : secondBlock;
                lines.Add(string.Join(",", start.AddMilliseconds(100 * i).ToString("yyyy-MM-dd HH:mm:ss.fff", System.Globalization.CultureInfo.InvariantCulture),
                    "0", program, block, (offset + i).ToString(System.Globalization.CultureInfo.InvariantCulture), "500", i < 5 ? 1 : 2));
            }
            System.IO.File.WriteAllLines(System.IO.Path.Combine(dir, "trend.csv"), lines);
        }

        /// <summary>
        /// A process end of MC2 lasting one second.
        /// </summary>
        static ProcessEnd OverlayRun(DateTime start, string part, string process, string program)
            => new ProcessEnd() { McId = "MC2", StartDate = start, EndDate = start.AddSeconds(1), WorkPartsNo = part, ProcessName = process, MainPrgNo = program };

        [Fact]
        public void CutResultOverlay_DrawsTheProcessesRunsUpToTheChosenOneLeavingOutRunsOfOtherBlocks()
        {
            var day = new DateTime(2023, 5, 10);
            // MC2's CutResult folder is emptied, so runs written by other overlay tests are not
            // read.
            var cutDir = System.IO.Path.Combine(System.IO.Path.GetFullPath("KmsFiles"), "MC2", "CutResult");
            if (System.IO.Directory.Exists(cutDir)) System.IO.Directory.Delete(cutDir, true);
            // Runs of the process P5 OP50 O500 at 7 (other blocks), 8, 9 and 10 o'clock, one at 10:30 not ended yet,
            // and a run of another process at 11.
            WriteRun(day.AddHours(7), "O500", 3, 0);
            WriteRun(day.AddHours(8), "O500", 2, 10);
            WriteRun(day.AddHours(9), "O500", 2, 20);
            WriteRun(day.AddHours(10), "O500", 2, 30);
            // The 10:30 run has trend files but is given no process end below.
            WriteRun(day.AddHours(10.5), "O500", 2, 40);
            // O600 at 11 belongs to the other process, P6 OP60.
            WriteRun(day.AddHours(11), "O600", 2, 50);
            // The machine cut through each run but the 8 o'clock one, where it stopped cutting after half a second: only
            // the samples taken while cutting are drawn.
            var opDir = System.IO.Path.Combine(System.IO.Path.GetFullPath("KmsFiles"), "MC2", "Operation");
            System.IO.Directory.CreateDirectory(opDir);
            // One line per run: the start, then an end 2 s later (0.5 s for the 8 o'clock run),
            // then fixed fields. With samples 100 ms apart, the 8 o'clock run is cutting only for
            // samples 0–4.
            System.IO.File.WriteAllLines(System.IO.Path.Combine(opDir, "20230510.csv"), new[] { 7, 8, 9, 10, 10.5 }
                .Select(h => day.AddHours(h).ToString("yyyy-MM-dd HH:mm:ss") + "," + day.AddHours(h).AddSeconds(h == 8 ? 0.5 : 2).ToString("yyyy-MM-dd HH:mm:ss.fff") + ",0,Cut,O500,OP50,1,50,1"));
            _server.Host.Service.UpdateDwhProcessEnds(_service.LoginKey, new List<ProcessEnd>()
            {
                OverlayRun(day.AddHours(7), "P5", "OP50", "O500"), OverlayRun(day.AddHours(8), "P5", "OP50", "O500"),
                OverlayRun(day.AddHours(9), "P5", "OP50", "O500"), OverlayRun(day.AddHours(10), "P5", "OP50", "O500"),
                OverlayRun(day.AddHours(11), "P6", "OP60", "O600"),
            });
            var condition = new ProcessEndSearchCondition() { FromDate = day, ToDate = day, McIdFilterEnabled = true, SelectedMcIdList = new List<string>() { "MC2" } };
            // Process keys read as "part process program".
            Assert.Equal(new[] { "P5 OP50 O500", "P6 OP60 O600" }, _service.SearchDwhProcessList(condition).Select(x => x.ProcessKey).OrderBy(x => x));
            var process = new PipeProcessInfo() { PartsNum = "P5", ProcessName = "OP50", PrgName = "O500" };
            // The process has four ended runs, at 7, 8, 9 and 10 o'clock; the 10:30 run has no
            // end.
            Assert.Equal(4, _service.SearchDwhProcessEnd(condition, process).Count);

            var messages = new List<string>();
            var logs = new List<string>();
            // Log entries are collected to check that none tells of an exception; the handler is
            // removed in the finally.
            Action<DateTime, string> onLog = (d, m) => { lock (logs) logs.Add(m); };
            Ralvero.Common.Data.Log.Added += onLog;
            // A unique temporary file for the export, deleted in the finally.
            var excel = System.IO.Path.Combine(System.IO.Path.GetTempPath(), "PluginsBOverlay-" + Guid.NewGuid().ToString("N") + ".xlsx");
            try
            {
                PluginsBUi.Run(() =>
                    {
                        var config = new Ralvero.VALVARIO.KMV.CutResultOverlayConfig()
                        {
                            TargetMc = Program.Viewer.GetMachineInfo("MC2"),
                            TargetProcess = process,
                            BeginDate = day,
                            EndDate = day,
                            SelectedBeginDate = day.AddHours(10),
                        };
                        // As a process end's row menu opens it (HistoryDataMenu).
                        Kmv.PluginMng.ShowCutResultOverlayForm(config, true);
                        var form = PluginsBViewer.Window<Ralvero.VALVARIO.CutResultOverlayPlugin.Forms.CutResultOverlayForm>();
                        var type = form.GetType();
                        // The non-public GraphResults is read anew on each call. It may be null
                        // before the load, hence the ?. operators.
                        List<CutResult> Results() => (List<CutResult>)type.GetProperty("GraphResults", System.Reflection.BindingFlags.NonPublic | System.Reflection.BindingFlags.Instance).GetValue(form);
                        var until = DateTime.Now.AddSeconds(60);
                        // Waits up to 60 s for the first drawn result, longer than PumpUntil's 30
                        // s.
                        while ((Results()?.Count ?? 0) == 0 && DateTime.Now < until)
                        {
                            Application.DoEvents();
                            Thread.Sleep(20);
                        }
                        // Let the load finish (it enables the window again).
                        for (var i = 0; i < 20; i++) { Application.DoEvents(); Thread.Sleep(20); }
                        Assert.True(Results()?.Count > 0, "nothing drawn");

                        // The list holds the process's runs newest first (the running one too); the runs up to the chosen
                        // one are drawn, less the 7 o'clock run, whose blocks differ from the newest drawn one.
                        var ends = (List<ProcessEnd>)type.GetProperty("ProcessEnds", System.Reflection.BindingFlags.NonPublic | System.Reflection.BindingFlags.Instance).GetValue(form);
                        // The runs start 10.5, 10, 9, 8 and 7 hours after midnight.
                        Assert.Equal(new[] { 10.5, 10, 9, 8, 7 }, ends.Select(x => (x.StartDate - day).TotalHours));
                        // The 10:30 run has no end yet, shown as DateTime.MinValue.
                        Assert.Equal(DateTime.MinValue, ends[0].EndDate);
                        // Drawn oldest first: 8, 9 and 10. They are ticked in the newest-first
                        // list at indexes 1, 2 and 3, which are 10, 9 and 8.
                        Assert.Equal(new[] { 8.0, 9, 10 }, Results().Select(x => (x.BeginDate - day).TotalHours));
                        Assert.Equal(new[] { 1, 2, 3 }, ((Ralvero.VALVARIO.KMLib.Controls.ItemsGetAndSelectCtrl)PluginsBUi.Find<Control>(form, "processEndsCtrl")).SelectedIndexes);
                        // The first SPWG sample of each drawn run equals its offset: 10, 20, 30.
                        Assert.Equal(new[] { 10f, 20, 30 }, Results().Select(x => x.PathResults[0].GetTrend(CutResultTrendType.SPWG)[0]));
                        // The graph's value axis spans the values drawn; the run list is not covered; the machine is named.
                        var graph = PluginsBUi.Find<Steema.TeeChart.TChart>(form, "graph");
                        // The chart is drawn once to a bitmap, discarded at once, before its axis
                        // is read.
                        graph.Bitmap().Dispose();
                        // The left axis must end at the highest value drawn on it.
                        Assert.Equal(graph.Series.Cast<Steema.TeeChart.Styles.Series>().Where(x => x.GetVertAxis == graph.Axes.Left).SelectMany(x => x.YValues).Max(), graph.Axes.Left.MaxValue);
                        var list = PluginsBUi.Find<Control>(form, "processEndsCtrl");
                        // No other visible control beside the run list may overlap it.
                        Assert.DoesNotContain(list.Parent.Controls.Cast<Control>(), x => x != list && x.Visible && x.Bounds.IntersectsWith(list.Bounds));
                        Assert.Contains("Lathe 2", PluginsBUi.Find<Label>(form, "lblMc").Text);
                        // Pointing at the chart tells the values there with the tool then cutting (the run names no tools).
                        var (plot, pointer, values) = (graph.Chart.ChartRect, Cursor.Position, PluginsBUi.All<Label>(graph).Single());
                        // The pointer goes just outside the plot's top-left corner so the values
                        // label hides, then to a quarter of the plot's width at half its height,
                        // inside the first half of each run where tool 1 cut. There the label must
                        // show again.
                        Cursor.Position = graph.PointToScreen(new System.Drawing.Point(plot.Left - 2, plot.Top - 2));
                        PluginsBUi.PumpUntil(() => values.Visible == false);
                        Cursor.Position = graph.PointToScreen(new System.Drawing.Point(plot.Left + plot.Width / 4, plot.Top + plot.Height / 2));
                        PluginsBUi.PumpUntil(() => values.Visible);
                        // The user's pointer position is put back.
                        Cursor.Position = pointer;
                        Assert.Contains("T1", values.Text);

                        // Checked before the export, under the same lock the log handler takes.
                        lock (logs) Assert.DoesNotContain(logs, x => x.Contains("Exception"));
                        // The non-public WriteDataToExcel writes the export; when it returns
                        // false, the last recorded error becomes the failure text.
                        var written = (bool)type.GetMethod("WriteDataToExcel", System.Reflection.BindingFlags.NonPublic | System.Reflection.BindingFlags.Instance).Invoke(form, new object[] { excel });
                        Assert.True(written, Ralvero.Common.Data.Err.Common.LastErr?.ToString());
                        form.Close();
                    },
                    PluginsBUi.OnMsgBox(MsgBoxButtons.OK, messages));
                // The run left out is told.
                Assert.Contains("2023/05/10 07:00:00", Assert.Single(messages));
                // The sheet: program, block and operation columns, each run's tools, then each trend of each run.
                using (var package = new OfficeOpenXml.ExcelPackage(new System.IO.FileInfo(excel)))
                {
                    // Columns read: 1 program, 2 block, 4–6 the tool of each run, 7–9 SPWG of each
                    // run, 10–12 FDMD of each run, in run order 8, 9, 10; column 3 is skipped.
                    var sheet = package.Workbook.Worksheets.First();
                    string Row(int r) => string.Join(";", new[] { 1, 2, 4, 5, 6, 7, 8, 9, 10, 11, 12 }.Select(c => sheet.Cells[r, c].Text));
                    // First sample: block 1, tool 1 in each run; SPWG 10, 20, 30; FDMD 500. Sixth: block 2, tool 2, none of
                    // the 8 o'clock run (no longer cutting).
                    Assert.Equal("O500;1;1;1;1;10;20;30;500;500;500", Row(3));
                    // Row 8 is the sixth sample, since row 3 is the first. The 8 o'clock run gives
                    // no tool, SPWG or FDMD, having stopped cutting; the others give 20 + 5 = 25
                    // and 30 + 5 = 35.
                    Assert.Equal("O500;2;;2;2;;25;35;;500;500", Row(8));
                    // Row 13 follows the tenth sample in row 12 and must be empty.
                    Assert.Equal("", sheet.Cells[13, 1].Text);
                }
            }
            finally
            {
                // Always removed, so later tests do not feed this list.
                Ralvero.Common.Data.Log.Added -= onLog;
                if (System.IO.File.Exists(excel)) System.IO.File.Delete(excel);
            }
        }

        [Fact]
        public void CutResultOverlay_DrawsTheRunsThatCanBeReadWhenAnotherDaysRunCannotBe()
        {
            var day = new DateTime(2023, 5, 12);
            // Two runs of the day; the one of the day before left no data on the server.
            WriteRun(day.AddHours(8), "O700", 2, 10);
            WriteRun(day.AddHours(9), "O700", 2, 20);
            // The day before falls inside BeginDate, so the unreadable run is among the runs
            // listed.
            _server.Host.Service.UpdateDwhProcessEnds(_service.LoginKey, new List<ProcessEnd>()
            {
                OverlayRun(day.AddHours(-14), "P7", "OP70", "O700"), OverlayRun(day.AddHours(8), "P7", "OP70", "O700"), OverlayRun(day.AddHours(9), "P7", "OP70", "O700"),
            });
            var drawn = new List<DateTime>();
            PluginsBUi.Run(() =>
                {
                    var config = new Ralvero.VALVARIO.KMV.CutResultOverlayConfig()
                    {
                        TargetMc = Program.Viewer.GetMachineInfo("MC2"),
                        TargetProcess = new PipeProcessInfo() { PartsNum = "P7", ProcessName = "OP70", PrgName = "O700" },
                        BeginDate = day.AddDays(-1),
                        EndDate = day,
                        SelectedBeginDate = day.AddHours(9),
                    };
                    // As a process end's row menu opens it.
                    Kmv.PluginMng.ShowCutResultOverlayForm(config, true);
                    var form = PluginsBViewer.Window<Ralvero.VALVARIO.CutResultOverlayPlugin.Forms.CutResultOverlayForm>();
                    var results = (List<CutResult>)form.GetType().GetProperty("GraphResults", System.Reflection.BindingFlags.NonPublic | System.Reflection.BindingFlags.Instance).GetValue(form);
                    // The same list object read above is polled, for up to 30 s.
                    PluginsBUi.PumpUntil(() => results.Count > 0);
                    drawn.AddRange(results.Select(x => x.BeginDate));
                    form.Close();
                    return true;
                },
                PluginsBUi.OnMsgBox(MsgBoxButtons.OK));
            // The two readable runs are drawn oldest first; the unreadable one is left out, and
            // the one message box shown is answered OK.
            Assert.Equal(new[] { day.AddHours(8), day.AddHours(9) }, drawn);
        }

        [Fact]
        public void CutResultOverlay_DrawsAfterTheViewerStartedAgainForANewUser()
        {
            var day = new DateTime(2023, 5, 13);
            // Runs of P8 OP80 O800 at 8 o'clock (other blocks) and 9.
            WriteRun(day.AddHours(8), "O800", 3, 10);
            WriteRun(day.AddHours(9), "O800", 2, 20);
            _server.Host.Service.UpdateDwhProcessEnds(_service.LoginKey, new List<ProcessEnd>() { OverlayRun(day.AddHours(8), "P8", "OP80", "O800"), OverlayRun(day.AddHours(9), "P8", "OP80", "O800") });
            // The viewer's out target is pointed at the fixture's server, so the login form's
            // target reaches it.
            Ralvero.VALVARIO.KMLib.Configs.WebApiConfig.Default.Targets[Ralvero.VALVARIO.KMLib.Configs.WebApiConfig.OutTarget] = PluginsBServerFixture.Address;
            var ini = System.IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, Ralvero.VALVARIO.KMV.ViewerConfig.FileName);
            // The viewer's settings file is kept and restored in the finally, or deleted when
            // there was none, since this test changes the settings.
            var keptIni = System.IO.File.Exists(ini) ? System.IO.File.ReadAllText(ini) : null;
            // Program.MainForm is set through reflection: a new main window during Run, none after
            // it.
            var mainForm = typeof(Kmv).GetProperty(nameof(Kmv.MainForm));
            var messages = new List<string>();
            var drawn = new List<DateTime>();
            try
            {
                PluginsBUi.Run(() =>
                    {
                        // A new user's first start as Program.Main runs it: the user information entered after the sign-in ends it,
                        // to start again. Then a process end's row menu opens the overlay (without a main window, as above).
                        Kmv.EditedConfig.App.PersonalName = "";
                        // Clearing the personal name makes this a new user's start, so the user
                        // information is asked for after the sign-in.
                        mainForm.SetValue(null, new Ralvero.VALVARIO.KMV.Forms.MainForm());
                        // Program's non-public static Run is invoked with the main window, as
                        // Program.Main does; it returns once the user information ends it.
                        typeof(Kmv).GetMethod("Run", System.Reflection.BindingFlags.NonPublic | System.Reflection.BindingFlags.Static).Invoke(null, new object[] { Kmv.MainForm });
                        // Cleared, so the overlay opens without a main window.
                        mainForm.SetValue(null, null);
                        var config = new Ralvero.VALVARIO.KMV.CutResultOverlayConfig()
                        {
                            TargetMc = Program.Viewer.GetMachineInfo("MC2"),
                            TargetProcess = new PipeProcessInfo() { PartsNum = "P8", ProcessName = "OP80", PrgName = "O800" },
                            BeginDate = day,
                            EndDate = day,
                            SelectedBeginDate = day.AddHours(9),
                        };
                        Kmv.PluginMng.ShowCutResultOverlayForm(config, true);
                        var form = PluginsBViewer.Window<Ralvero.VALVARIO.CutResultOverlayPlugin.Forms.CutResultOverlayForm>();
                        var results = (List<CutResult>)form.GetType().GetProperty("GraphResults", System.Reflection.BindingFlags.NonPublic | System.Reflection.BindingFlags.Instance).GetValue(form);
                        // Waits for drawn runs and for the second message box, whose text the last
                        // step collects.
                        PluginsBUi.PumpUntil(() => results.Count > 0 && messages.Count > 0);
                        drawn.AddRange(results.Select(x => x.BeginDate));
                        form.Close();
                    },
                    PluginsBUi.On<Ralvero.VALVARIO.KMV.Forms.LoginForm>(f =>
                    {
                        // Init fills in the user, the target and the password before OK is
                        // pressed.
                        f.Init("ADMIN", Ralvero.VALVARIO.KMLib.Configs.WebApiConfig.OutTarget, "admin");
                        ((Button)f.AcceptButton).PerformClick();
                    }),
                    PluginsBUi.On<Ralvero.VALVARIO.KMV.Forms.AppConfigForm>(f =>
                    {
                        // Leaving a box hands its text to the settings (the administrator enters the part before the domain).
                        foreach (var (box, text) in new[] { ("txtName", "Taro"), ("txtMailAddressMaster", "taro"), ("btnOK", "") })
                        {
                            // Each box is focused before its text is set, and the OK button is
                            // focused last so the mail box loses the focus and hands its text
                            // over; ("btnOK", "") only moves the focus.
                            PluginsBUi.Find<Control>(f, box).Focus();
                            if (text != "") PluginsBUi.Find<Control>(f, box).Text = text;
                        }
                        PluginsBUi.Find<Button>(f, "btnOK").PerformClick();
                    }),
                    PluginsBUi.OnMsgBox(MsgBoxButtons.OK),
                    PluginsBUi.OnMsgBox(MsgBoxButtons.OK, messages));
            }
            finally
            {
                // Runs even when the body failed: no main window, no restart, and the settings
                // file as it was.
                mainForm.SetValue(null, null);
                Kmv.RestartEnabled = false;
                if (keptIni == null) System.IO.File.Delete(ini); else System.IO.File.WriteAllText(ini, keptIni);
            }
            // The run of other blocks is told and left out, the other one drawn.
            Assert.Contains("2023/05/13 08:00:00", Assert.Single(messages));
            // Only the 9 o'clock run, whose blocks match, is drawn.
            Assert.Equal(new[] { day.AddHours(9) }, drawn);
        }

        [Fact]
        public void CutResultOverlay_TheProcessChoiceOffersTheTargetMachinesProcessesOnly()
        {
            var day = new DateTime(2023, 5, 11);
            // One process end per lathe on the same day; only MC2's should be offered.
            _server.Host.Service.UpdateDwhProcessEnds(_service.LoginKey, new List<ProcessEnd>()
            {
                new ProcessEnd() { McId = "MC1", StartDate = day.AddHours(7), EndDate = day.AddHours(8), WorkPartsNo = "P1", ProcessName = "OP10", MainPrgNo = "O100" },
                new ProcessEnd() { McId = "MC2", StartDate = day.AddHours(9), EndDate = day.AddHours(10), WorkPartsNo = "P2", ProcessName = "OP20", MainPrgNo = "O200" },
            });
            var offered = new List<string>();
            PluginsBUi.Run(() =>
                {
                    PluginsBViewer.RunMenuItem(Ralvero.VALVARIO.CutResultOverlayPlugin.ViewerPlugin.MenuId);
                    var form = PluginsBViewer.Window<Ralvero.VALVARIO.CutResultOverlayPlugin.Forms.CutResultOverlayForm>();
                    // The machine and the day, as the window's choices set them.
                    form.OverlayConfig.TargetMc = Program.Viewer.GetMachineInfo("MC2");
                    form.OverlayConfig.BeginDate = form.OverlayConfig.EndDate = day;
                    // btnProcessList opens the process choice, a KmSelectForm of PipeProcessInfo.
                    PluginsBUi.Find<Button>(form, "btnProcessList").PerformClick();
                    form.Close();
                    return true;
                },
                PluginsBUi.On<KmSelectForm<PipeProcessInfo>>(f =>
                {
                    offered.AddRange(PluginsBUi.All<ListBox>(f).Single().Items.Cast<object>().Select(x => x.ToString()));
                    // Setting DialogResult ends the modal choice without picking anything.
                    f.DialogResult = DialogResult.Cancel;
                }));
            // Only the target machine's process is offered, as "part process program".
            Assert.Equal(new[] { "P2 OP20 O200" }, offered);
        }
        #endregion
    }
}
