/*
 * Tests the common library against real files, threads and local network peers. xUnit builds a new
 * instance for each test, so each test gets its own temp folder, made in the constructor and
 * deleted with its contents in Dispose. Form-based tests run through OnUiThread on a dedicated STA
 * thread, and any exception it throws is rethrown on the test thread. The config tests define two
 * nested ConfigBase subclasses, whose IniFlow registrations set the keys, defaults, child sections
 * and lists that Read, Write, Clone and Equals act on. The PLC tests talk over loopback to
 * in-process peers bound to port 0, and check both the command sent and the values read back.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Resources;
using System.Text;
using System.Threading;
using System.Threading.Tasks;
using System.Windows.Forms;
using PlcPeers;
using Ralvero.Common;
using Ralvero.Common.Data;
using Ralvero.Common.Device;
using Ralvero.Common.UI;
using Xunit;

namespace Parts.Tests
{
    /// <summary>Ralvero.Common (015): message box, CSV, ini files and configs, string tables, PLC links.</summary>
    public class CommonTests : IDisposable
    {
        /// <summary>
        /// Holds every file the ini, csv and config tests write; the string files used by the
        /// ResString tests go beside the program instead and are deleted by those tests themselves.
        /// </summary>
        readonly string _Dir = Path.Combine(Path.GetTempPath(), "CommonTests_" + Guid.NewGuid().ToString("N"));

        public CommonTests() => Directory.CreateDirectory(_Dir);

        public void Dispose() => Directory.Delete(_Dir, true);

        /// <summary>
        /// WinForms needs a single-threaded apartment, so the function runs on a new STA thread.
        /// Its result or exception is captured and handed back after Join.
        /// </summary>
        static T OnUiThread<T>(System.Func<T> func)
        {
            T ret = default;
            Exception error = null;
            var t = new Thread(() =>
            {
                try { ret = func(); }
                catch (Exception ex) { error = ex; }
            });
            t.SetApartmentState(ApartmentState.STA);
            t.Start();
            // The 60-second limit turns a box that never closes into a failed assertion instead of
            // a hung test run.
            Assert.True(t.Join(TimeSpan.FromSeconds(60)), "the box did not close");
            // The original exception is kept as the InnerException.
            if (error != null) { throw new Exception("UI thread failed", error); }
            return ret;
        }

        [Fact]
        public void MsgBox_ReturnsTheButtonClicked_AndTheLastButtonWhenClosed()
        {
            var clicked = OnUiThread(() =>
            {
                var box = new MsgBox("Save the changes?", "Test", MsgBoxButtons.YesNoCancel);
                // BeginInvoke posts the click to the message loop, so it runs after the load
                // handler returns and the box is already showing.
                box.FormLoad += (s, e) => e.Form.BeginInvoke((System.Action)(() => box.Click(MsgBoxButtons.No)));
                return box.Show();
            });
            Assert.Equal(MsgBoxButtons.No, clicked);

            // Closing the box without a click gives its last button.
            var closed = OnUiThread(() =>
            {
                var box = new MsgBox("Delete?", "Test", MsgBoxButtons.OkCancel);
                // The form is closed without any button being pressed; for OkCancel the last
                // button is Cancel, which is what Show must return.
                box.FormLoad += (s, e) => e.Form.BeginInvoke((System.Action)(() => e.Form.Close()));
                return box.Show();
            });
            Assert.Equal(MsgBoxButtons.Cancel, closed);
        }

        [Fact]
        public void Csv_WritesAndReadsBackQuotedFields()
        {
            var path = Path.Combine(_Dir, "a.csv");
            var csv = new Csv { BracketMode = CsvBracketMode.Mix };
            csv.Add("plain", "with,comma", "say \"hi\"", "日本語");
            csv.Add("2", "", "x");
            Assert.True(csv.Write(path));

            // Only fields holding the separator or a quote are quoted, quotes doubled; Shift-JIS by default.
            var text = File.ReadAllText(path, SJis.Encoding);
            // Rows are joined by CRLF with no line break after the last row, and the empty middle
            // field of the second row stays empty and unquoted.
            Assert.Equal("plain,\"with,comma\",\"say \"\"hi\"\"\",日本語\r\n2,,x", text);

            var back = new Csv { BracketMode = CsvBracketMode.Mix };
            Assert.True(back.Read(path));
            Assert.Equal(new[] { "plain", "with,comma", "say \"hi\"", "日本語" }, back[0]);
            Assert.Equal(new[] { "2", "", "x" }, back[1]);

            // Without brackets a line is split at every separator.
            var naive = new Csv();
            naive.Read(path);
            // In the default mode the comma inside "with,comma" also splits the field: plain |
            // "with | comma" | "say ""hi""" | 日本語 gives 5 fields instead of 4.
            Assert.Equal(5, naive[0].Count);
        }

        [Fact]
        public void Csv_ACopyWritesInItsSourcesEncoding_AndKeepsAQuoteAfterACommaInAField()
        {
            // A UTF-8 table copied before it is saved; one field holds a comma followed by a quote.
            var src = new Csv { BracketMode = CsvBracketMode.Mix, Encoding = Encoding.UTF8 };
            src.Add("本社", "Tokyo,\"Head office\"");
            var path = Path.Combine(_Dir, "copy.csv");
            // The copy is made with the copy constructor; reading the file as UTF-8 checks that
            // the source's Encoding was carried over.
            Assert.True(new Csv(src).Write(path));
            // The field holding both a comma and quotes is wrapped in quotes once, and each of its
            // inner quotes is doubled.
            Assert.Equal("本社,\"Tokyo,\"\"Head office\"\"\"", File.ReadAllText(path, Encoding.UTF8));

            var back = new Csv { BracketMode = CsvBracketMode.Mix, Encoding = Encoding.UTF8 };
            Assert.True(back.Read(path));
            Assert.Equal(new[] { "本社", "Tokyo,\"Head office\"" }, back[0]);
        }

        [Fact]
        public void IniOnMemory_WritesOnDisposeAndReadsBack()
        {
            var path = Path.Combine(_Dir, "a.ini");
            // Values are written to disk only on Dispose, which is why the file is read after the
            // using block.
            using (var ini = new IniOnMemory(path))
            {
                ini.Section = "Main";
                ini.SetValue("Name", "切削");
                ini.SetValue("Count", 12);
                ini.Section = "Sub";
                ini.SetValue("Count", 3);
            }
            var text = File.ReadAllText(path, SJis.Encoding);
            Assert.Contains("[Main]", text);
            Assert.Contains("Name=切削", text);

            using (var ini = new IniOnMemory(path))
            {
                ini.Section = "Main";
                Assert.Equal("切削", ini.GetValue("Name", ""));
                // The type of the default picks the overload, so the int default gives back the
                // int 12.
                Assert.Equal(12, ini.GetValue("Count", 0));
                Assert.Equal(-1, ini.GetValue("Missing", -1));
                ini.Section = "Sub";
                Assert.Equal(3, ini.GetValue("Count", 0));
                // Sorted because the order GetSections returns is not part of what is checked.
                Assert.Equal(new[] { "Main", "Sub" }, ini.GetSections().OrderBy(x => x));
            }

            // Another encoding is written as a header line and used again when read.
            var utf8 = Path.Combine(_Dir, "u.ini");
            using (var ini = new IniOnMemory(utf8, new IniOnMemoryConvertInfo(), Encoding.UTF8))
            {
                ini.Section = "S";
                ini.SetValue("Text", "温度");
            }
            // The BOM is trimmed in case the UTF-8 writer puts one before the header line.
            Assert.StartsWith("Encoding=utf-8", File.ReadAllLines(utf8, Encoding.UTF8)[0].TrimStart('\uFEFF'));
            // Opened without an encoding argument: the header line alone must make the Japanese
            // text read back correctly.
            using (var ini = new IniOnMemory(utf8))
            {
                ini.Section = "S";
                Assert.Equal("温度", ini.GetValue("Text", ""));
            }
        }

        [Fact]
        public void IniOnMemory_AKeyRemovedIsGoneFromTheFileWrittenOnDispose()
        {
            var path = Path.Combine(_Dir, "r.ini");
            File.WriteAllText(path, "[Main]\r\nName=a\r\nOld=b\r\n", SJis.Encoding);
            using (var ini = new IniOnMemory(path))
            {
                ini.Section = "Main";
                // Removing the key in memory is enough; the file rewritten on Dispose must no
                // longer hold it, while Name is kept.
                ini.RemoveKey("Old");
            }
            using (var ini = new IniOnMemory(path))
            {
                ini.Section = "Main";
                Assert.Equal("none", ini.GetValue("Old", "none"));
                Assert.Equal("a", ini.GetValue("Name", ""));
            }
        }

        public enum Mode { Off, Auto, Manual }

        class ChildConfig : ConfigBase
        {
            public double Rate { get; set; }

            /// <summary>
            /// A new IniFlow is built on each access and bound to this instance, so Read and Write
            /// always use the same registrations; Rate's default is 0.5.
            /// </summary>
            IniFlow<ChildConfig> Flow
            {
                get
                {
                    var f = new IniFlow<ChildConfig>(this);
                    f.Add(x => x.Rate, 0.5);
                    return f;
                }
            }

            protected override bool ReadInner(IniBase ini) => Flow.Read(ini);
            protected override bool WriteInner(IniBase ini, bool all) => Flow.Write(ini, all);
        }

        class TestConfig : ConfigBase
        {
            public int Count { get; set; }
            public Mode Mode { get; set; }
            public List<string> Names { get; set; } = new List<string>();
            public DateTime Date { get; set; }
            public DateTime Today { get; set; }
            public ChildConfig Child { get; } = new ChildConfig();
            public List<ChildConfig> Items { get; } = new List<ChildConfig>();
            /// <summary>
            /// Count may range from 0 to 100 in steps of 1; Validate clamps Count into this range,
            /// so a stored 500 is read as 100.
            /// </summary>
            public Range<int> CountRange => new Range<int>(0, 100, 1);

            IniFlow<TestConfig> Flow
            {
                get
                {
                    var f = new IniFlow<TestConfig>(this);
                    // Keys added after AddSection go into "Main", and the child and list sections
                    // are nested under it.
                    f.AddSection("Main");
                    f.Add(x => x.Count, 10);
                    f.Add(x => x.Mode, Mode.Auto);
                    f.Add(x => x.Names, new List<string>());
                    f.Add(x => x.Date);
                    // The final false registers Today as not saved: it is never written, and
                    // reading restores the given default.
                    f.Add(x => x.Today, new DateTime(2000, 1, 1), false);
                    f.AddChildConfig(Child, "Child");
                    // A list of configs is written as a count key in the parent section plus one
                    // numbered section per item.
                    f.AddConfigList(Items, "Items");
                    return f;
                }
            }

            protected override bool ReadInner(IniBase ini) => Flow.Read(ini);
            protected override bool WriteInner(IniBase ini, bool all) => Flow.Write(ini, all);
            public override void Validate() => Count = CountRange.ValidateValue(Count);
        }

        [Fact]
        public void Config_RoundTripsTypedValuesChildSectionsAndLists()
        {
            var path = Path.Combine(_Dir, "config.ini");
            var src = new TestConfig
            {
                Count = 42,
                Mode = Mode.Manual,
                Names = new List<string> { "a,b", "c\"d", "" },
                Date = new DateTime(2024, 5, 6, 7, 8, 9, 123),
                Today = new DateTime(2024, 1, 1),
            };
            src.Child.Rate = 1.25;
            src.Items.Add(new ChildConfig { Rate = 2 });
            src.Items.Add(new ChildConfig { Rate = 3 });
            Assert.True(src.Write(path));

            var dst = new TestConfig();
            Assert.True(dst.Read(path));
            Assert.Equal(42, dst.Count);
            Assert.Equal(Mode.Manual, dst.Mode);
            Assert.Equal(src.Names, dst.Names);
            Assert.Equal(src.Date, dst.Date);
            // A value registered as not saved comes back as its default.
            Assert.Equal(new DateTime(2000, 1, 1), dst.Today);
            Assert.Equal(1.25, dst.Child.Rate);
            Assert.Equal(new[] { 2d, 3d }, dst.Items.Select(x => x.Rate));

            // A child keeps its values in its own section below the parent's ("Main\Child"), and
            // list items in numbered ones, so their keys do not clash with the parent's.
            using (var ini = new IniOnMemory(path))
            {
                Assert.Equal(new[] { "Main", "Main\\Child", "Main\\Items\\0", "Main\\Items\\1" }, ini.GetSections().OrderBy(x => x));
                ini.Section = "Main\\Child";
                Assert.Equal("1.25", ini.GetValue("Rate", ""));
                ini.Section = "Main";
                // The list length is stored in the parent section under "Items.Count", here "2"
                // for two items.
                Assert.Equal("2", ini.GetValue("Items.Count", ""));
            }

            // Reading validates; a missing file leaves the defaults; Clone copies what is saved.
            File.WriteAllText(path, "[Main]\r\nCount=500\r\nMode=NoSuchMode\r\n", SJis.Encoding);
            var mended = new TestConfig();
            mended.Read(path);
            Assert.Equal(100, mended.Count);
            Assert.Equal(Mode.Auto, mended.Mode);
            var fresh = new TestConfig();
            // A missing file is not a failure: Read returns true and every value keeps its
            // default, such as Count 10.
            Assert.True(fresh.Read(Path.Combine(_Dir, "none.ini")));
            Assert.Equal(10, fresh.Count);
            // The clone carries both the plain values and the two list items, and EqualsConfig
            // compares what is saved.
            var clone = (TestConfig)src.Clone();
            Assert.Equal(42, clone.Count);
            Assert.Equal(2, clone.Items.Count);
            Assert.True(clone.EqualsConfig(src));
        }

        [Fact]
        public void Config_AnEntryRemovedFromADictionaryIsGoneFromTheFileWrittenAgain()
        {
            // The viewer's server targets (WebApi.ini), written over the file that held one more.
            var path = Path.Combine(_Dir, Ralvero.VALVARIO.KMLib.Configs.WebApiConfig.FileName);
            var config = new Ralvero.VALVARIO.KMLib.Configs.WebApiConfig();
            config.Targets["Out"] = "http://127.0.0.1:8731/KMS";
            config.Targets["Dev"] = "http://127.0.0.1:8732/KMS";
            Assert.True(config.Write(path));
            config.Targets.Remove("Dev");
            // The second write goes over a file that still holds "Dev"; reading it back shows the
            // entry was dropped rather than merged from what was on disk.
            Assert.True(config.Write(path));

            var read = new Ralvero.VALVARIO.KMLib.Configs.WebApiConfig();
            Assert.True(read.Read(path));
            Assert.Equal(new[] { "Out" }, read.Targets.Keys);
        }

        [Fact]
        public void Config_EqualsAnotherOfItsTypeThatSavesTheSameValues()
        {
            // As the history search: the condition of the last search is a clone, compared with the editor's before an export.
            var current = new GalleVio.AzureDb.SearchConditions.AlarmSearchCondition
            {
                FromDate = new DateTime(2026, 2, 3),
                ToDate = new DateTime(2026, 2, 4),
                SelectedAlarmNoList = new List<string> { "1001" },
            };
            // Clone returns a ConfigBase; Equals and GetHashCode on it are compared against the
            // original object.
            ConfigBase last = current.Clone();
            Assert.True(last.Equals(current));
            Assert.Equal(last.GetHashCode(), current.GetHashCode());

            // Only current's list grows, so last holding its own copy of the list is what makes
            // Equals false here.
            current.SelectedAlarmNoList.Add("2002");
            Assert.False(last.Equals(current));
            // Another kind of condition is not equal, even with the same values.
            Assert.False(new GalleVio.AzureDb.SearchConditions.ProcessStopSearchCondition().Equals(new GalleVio.AzureDb.SearchConditions.AlarmSearchCondition()));
        }

        /// <summary>
        /// Looks for the progress window by class name among PluginsBUi.OpenForms(); gives null
        /// when no such window is open.
        /// </summary>
        static Form ProgressWindow() => PluginsBUi.OpenForms().FirstOrDefault(x => x.GetType().Name == "SkinProgressForm");

        static bool WaitUntil(System.Func<bool> done)
        {
            // Polls up to 200 times, 50 ms apart (about 10 seconds), then returns one last check
            // so that the caller can assert on it.
            for (var i = 0; i < 200 && done().Not(); i++) { Thread.Sleep(50); }
            return done();
        }

        [Fact]
        public void CancelableProgress_RunsTheWorkOnTheCallingThread_WithItsWindowOnItsOwn()
        {
            var seen = OnUiThread(() =>
            {
                using (var main = new Form())
                {
                    main.Show();
                    var ui = Thread.CurrentThread;
                    bool onCaller = false, windowOwnThread = false, cancelled = false, drawnFirst = false, textShown = false;
                    // As the viewer's "show the process data": the result window is made inside the work.
                    Skin.CancelableProgress("Reading", 0, args =>
                    {
                        onCaller = Thread.CurrentThread == ui;
                        // Its window is made and drawn before the work draws (GDI+ under Mono draws on one thread at a time),
                        // and a new text is drawn before the work goes on.
                        var progress = ProgressWindow();
                        // InvokeRequired being true shows the window belongs to another thread;
                        // Visible is read through Invoke on that thread.
                        drawnFirst = progress?.InvokeRequired == true && (bool)progress.Invoke((System.Func<bool>)(() => progress.Visible));
                        args.Message = "Reading 2 of 3";
                        // If the window was not found, the remaining flags stay false and the
                        // final assertion fails instead of throwing here.
                        if (progress == null) { return; }
                        // Reads the single Label on the window's own thread right after setting
                        // Message, which checks that the new text is already shown.
                        textShown = (string)progress.Invoke((System.Func<string>)(() => progress.Controls.OfType<Label>().Single().Text)) == args.Message;
                        var result = new Form();
                        result.Show();
                        windowOwnThread = progress.InvokeRequired;
                        // Presses the window's only Button on its own thread; the work then polls
                        // CancellationPending to see the cancel arrive.
                        progress.Invoke((System.Action)(() => progress.Controls.OfType<Button>().Single().PerformClick()));
                        cancelled = WaitUntil(() => args.CancellationPending);
                        result.Close();
                    });
                    // The window must be gone once CancellableProgress has returned.
                    var closed = WaitUntil(() => ProgressWindow() == null);

                    // Forced: the work runs on a worker, and Cancel returns at once while it goes on.
                    var release = new ManualResetEventSlim();
                    Thread worker = null;
                    var value = Skin.ForcedCancelableProgress("Searching", args =>
                    {
                        worker = Thread.CurrentThread;
                        WaitUntil(() => ProgressWindow() != null);
                        var progress = ProgressWindow();
                        progress.Invoke((System.Action)(() => progress.Controls.OfType<Button>().Single().PerformClick()));
                        // The worker blocks here after Cancel, so the call can only have returned
                        // while the work was still running.
                        release.Wait();
                        return 1;
                    });
                    // Lets the blocked worker finish after the forced call has already returned 0
                    // rather than the work's 1.
                    release.Set();

                    // Forced from a worker (as the history search's page change): the UI thread shows the window.
                    var paged = new ManualResetEventSlim();
                    // Started from a thread-pool thread; PumpUntil keeps the UI thread's messages
                    // flowing so the window can be created there.
                    var paging = Task.Run(() => Skin.ForcedCancelableProgress("Paging", args => paged.Wait()));
                    PluginsBUi.PumpUntil(() => ProgressWindow()?.IsHandleCreated == true);
                    // InvokeRequired read as false from the UI thread means the window belongs to
                    // the UI thread, not to the pool thread.
                    var onUi = ProgressWindow()?.InvokeRequired == false;
                    paged.Set();
                    PluginsBUi.PumpUntil(() => paging.IsCompleted && ProgressWindow() == null);

                    // Without Cancel: the calling thread shows the window itself, so no other thread draws beside the work.
                    var plain = Skin.Progress("Saving", () => ProgressWindow() is Form p && p.Visible && !p.InvokeRequired) && ProgressWindow() == null;
                    // The order matches the all-true array in the assertion, so the index of a
                    // false entry tells which check failed.
                    return new[] { onCaller, windowOwnThread, drawnFirst, textShown, cancelled, closed, worker != ui, value == 0, onUi, plain };
                }
            });
            Assert.Equal(new[] { true, true, true, true, true, true, true, true, true, true }, seen);
        }

        [Fact]
        public void ResString_ReadsTheTableAndAStringFileBesideTheProgram()
        {
            // Language is static, so it is restored in finally to keep other tests unaffected.
            var old = ResString.Language;
            try
            {
                ResString.Language = ResString.Japanese;
                // Entry 3 of MsgBox is the Cancel label in both languages.
                Assert.Equal("キャンセル", ResString.GetStr("MsgBox", 3));
                ResString.Language = ResString.English;
                Assert.Equal("Cancel", ResString.GetStr("MsgBox", 3));

                // The file beside the program overrides the table, and {Section_No} refers to another string.
                var entry = Assembly.GetEntryAssembly()?.Location;
                // Under some test runners the entry assembly is missing or has no location, so the
                // base directory is used instead; the string file has to lie beside the program.
                var dir = string.IsNullOrEmpty(entry) ? AppDomain.CurrentDomain.BaseDirectory : Path.GetDirectoryName(entry);
                // A unique name keeps runs from colliding and from reading another run's file.
                var file = "CommonTests" + Guid.NewGuid().ToString("N") + ".string.txt";
                // Each line is "Section_No_Language,text"; {MsgBox_3} refers to the table entry,
                // and the two characters backslash-t become a tab.
                File.WriteAllLines(Path.Combine(dir, file), new[] { "Test_1_EN,Press {MsgBox_3}\\tnow", "MsgBox_2_EN,Fine" }, Encoding.UTF8);
                try
                {
                    var res = new ResString(new ResourceManager("Ralvero.Common.Properties.CommonResString", typeof(MsgBox).Assembly), file);
                    Assert.Equal("Press Cancel\tnow", res.Get("Test", 1));
                    // The file's MsgBox 2 wins over the same entry in the table.
                    Assert.Equal("Fine", res.Get("MsgBox", 2));
                    // A Japanese string that is missing falls back to English.
                    Assert.Equal("Press Cancel\tnow", res.Get("Test", 1, ResString.Japanese));
                }
                finally
                {
                    File.Delete(Path.Combine(dir, file));
                }
            }
            finally
            {
                ResString.Language = old;
            }
        }

        [Fact]
        public void ResString_AReferenceInsertsTheOtherStringAsItIs()
        {
            // A price in the string file beside the program, referred to by another string.
            var entry = Assembly.GetEntryAssembly()?.Location;
            var dir = string.IsNullOrEmpty(entry) ? AppDomain.CurrentDomain.BaseDirectory : Path.GetDirectoryName(entry);
            var file = "CommonTests" + Guid.NewGuid().ToString("N") + ".string.txt";
            File.WriteAllLines(Path.Combine(dir, file), new[] { "Test_1_EN,Price: {Test_2}", "Test_2_EN,$5 each" }, Encoding.UTF8);
            try
            {
                var res = new ResString(new ResourceManager("Ralvero.Common.Properties.CommonResString", typeof(MsgBox).Assembly), file);
                // Checks that the '$' in the referenced text is inserted unchanged.
                Assert.Equal("Price: $5 each", res.Get("Test", 1, ResString.English));
            }
            finally
            {
                File.Delete(Path.Combine(dir, file));
            }
        }

        [Fact]
        public void HostLink_WritesAndReadsWordsAndBits_AndReportsErrorAnswers()
        {
            // Port 0 lets the system choose a free port, which the client then takes from
            // peer.Port.
            using (var peer = new HostLinkPeer(0))
            {
                var plc = new PlcCommForHostLink { HostName = "127.0.0.1", Port = peer.Port };
                // LastErrMsg serves as the assertion message, so a failure shows the link's own
                // error text.
                Assert.True(plc.Init(), plc.LastErrMsg);
                try
                {
                    Assert.True(plc.Write("DM", 100, new List<short> { 1, -2, 300 }), plc.LastErrMsg);
                    // The command is "WRS", then the address with ".S" for signed words, then the
                    // count, then each value zero-padded to five digits with a leading minus when
                    // negative.
                    Assert.Equal("WRS DM100.S 3 00001 -00002 00300", peer.LastCommand);
                    Assert.Equal(new short[] { 1, -2, 300 }, plc.Read("DM", 100, 3));

                    Assert.True(plc.WriteBit("MR", 5, new List<bool> { true, false, true }), plc.LastErrMsg);
                    Assert.Equal(new[] { true, false, true }, plc.ReadBit("MR", 5, 3));

                    // B, VB and W addresses go out in lower-case hex, the others in decimal.
                    Assert.True(plc.WriteBit("B", 255, new List<bool> { true }));
                    // Address 255 is sent as "ff" because B is a hex device, and a single bit is
                    // written as 1.
                    Assert.Equal("WRS Bff 1 1", peer.LastCommand);
                    Assert.True(peer.GetBit("B", 255));
                    Assert.True(PlcCommForHostLink.IsHexDevice("VB"));
                    Assert.False(PlcCommForHostLink.IsHexDevice("DM"));

                    // Error answers come back as failures naming the code.
                    Assert.Null(plc.Read("XX", 1, 1));
                    // The unknown device XX gets the E0 answer; the message starts with the code.
                    Assert.StartsWith("E0 ", plc.LastErrMsg);
                    Assert.False(plc.Write("CM", 1, new List<short> { 1 }));
                    Assert.StartsWith("E4 ", plc.LastErrMsg);
                    // The failure text also names the address and count of the request.
                    Assert.Contains("Address=CM1 Count=1", plc.LastErrMsg);
                }
                finally
                {
                    // Term runs in finally so the link is closed even when an assertion fails; the
                    // peer is disposed after that.
                    plc.Term();
                }
            }
        }

        [Fact]
        public void Memobus_WritesAndReadsWordsAndBits_AndReportsErrorAnswers()
        {
            using (var peer = new MemobusPeer(0))
            {
                // LocalPort 0 leaves the client's local port for the system to choose.
                var plc = new PlcCommForMemobus { HostName = "127.0.0.1", Port = peer.Port, LocalPort = 0 };
                Assert.True(plc.Init(), plc.LastErrMsg);
                try
                {
                    // short.MaxValue (32767) checks the top of the range; the -1 is the second
                    // word, so the peer holds it at MW11.
                    Assert.True(plc.Write("MW", 10, new List<short> { 7, -1, short.MaxValue }), plc.LastErrMsg);
                    Assert.Equal(-1, peer.GetMW(11));
                    Assert.Equal(new short[] { 7, -1, short.MaxValue }, plc.Read("MW", 10, 3));

                    // Ten bits, true at 0, 3, 6 and 9.
                    var bits = Enumerable.Range(0, 10).Select(i => i % 3 == 0).ToList();
                    Assert.True(plc.WriteBit("MB", 20, bits), plc.LastErrMsg);
                    Assert.Equal(bits, plc.ReadBit("MB", 20, 10));

                    peer.SetIW(5, 1234);
                    peer.SetIB(9, true);
                    Assert.Equal(new short[] { 1234 }, plc.Read("IW", 5, 1));
                    // Reads bits 8 and 9 of IB, where only bit 9 was set in the peer.
                    Assert.Equal(new[] { false, true }, plc.ReadBit("IB", 8, 2));

                    // An address past the memory gets the "reference number" error answer.
                    Assert.Null(plc.Read("MW", MemobusPeer.MemorySize - 1, 2));
                    Assert.Contains("リファレンス番号異常", plc.LastErrMsg);
                    // Writes go only to MW and MB.
                    Assert.False(plc.Write("IW", 1, new List<short> { 1 }));
                    Assert.Contains("MWデバイスのみ", plc.LastErrMsg);
                    // The link still works after an error answer.
                    Assert.Equal(new short[] { 7 }, plc.Read("MW", 10, 1));
                }
                finally
                {
                    plc.Term();
                }
            }
        }
    }
}
