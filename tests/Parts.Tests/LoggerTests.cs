/*
 * Exercises FocasEx reading CNC operation history and sampling data, both from a CncController
 * served on a local port and from its built-in debug data. The same checks cover the Robot and
 * FtpSeq clients against a local RobotController, the round-trip of several ini-backed config
 * classes, and a table chart. Each fixture starts its controller on port 0, reads back the Port
 * the system chose and hands it to the client, so tests never share a fixed port. Controllers are
 * disposed by using blocks, and some tests dispose them early to see how a client reacts to a lost
 * connection. Assertions pin exact record counts, numbering and text formats, so any change to
 * record layout or numbering fails here first.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.IO;
using System.Linq;
using System.Threading;
using FanucCnc;
using FanucRobot;
using Ralvero.Common.UI;
using Ralvero.VALVARIO.KML.Machine.Focas;
using Ralvero.VALVARIO.KMLL.Configs;
using Ralvero.VALVARIO.KMLL.Controls;
using Ralvero.VALVARIO.KMLL.FanucRobot;
using Xunit;

namespace Parts.Tests
{
    /// <summary>002 FocasEx against its simulated history and the CNC stand-in (stubs/FanucCnc).</summary>
    public class FocasExTests
    {
        /// <summary>
        /// Fixed clock value fed to the controllers so record dates and times compare exactly; the
        /// History4 text check expects 10:21:19 for T0 plus 49 seconds, so changing this time of
        /// day changes that expected text.
        /// </summary>
        static readonly DateTime T0 = new DateTime(2026, 3, 4, 10, 20, 30);

        /// <summary>
        /// Starts a CncController whose Clock returns the given value, connects FocasEx to the port
        /// the controller reports and returns both; the caller owns disposal of the controller.
        /// </summary>
        static (CncController, FocasEx) Start(DateTime clock, bool history4 = false)
        {
            var cnc = new CncController { Clock = () => clock };
            cnc.Start(0);
            var focas = new FocasEx("127.0.0.1", (ushort)cnc.Port, 2) { IsHistory4 = history4 };
            Assert.True(focas.Connect());
            return (cnc, focas);
        }

        [Fact]
        public void DebugHistory_FirstReadGivesTheSeedThenOnlyWhatWasAdded()
        {
            // Debug mode needs no controller: Connect succeeds with only an address, and reads
            // come from history held inside FocasEx.
            var focas = new FocasEx("127.0.0.1", isDebug: true);
            Assert.True(focas.Connect());

            var first = focas.ReadNewHistory();
            Assert.Equal(21, first.Count);
            Assert.Equal(10, first.Count(x => x.IsUserOperation));
            Assert.True(first.Last().Time.HasTime);

            // the second batch adds ten operations and a time record; the third adds nothing
            var second = focas.ReadNewHistory();
            Assert.Equal(11, second.Count);
            // Numbering continues from the 21 seeded records, so the eleven new records run from
            // 22 to 32.
            Assert.Equal(new[] { 22, 32 }, new[] { second.First().No, second.Last().No });
            // An empty third read shows the reader keeps track of the last number it returned
            // instead of rereading the whole history.
            Assert.Empty(focas.ReadNewHistory());
        }

        [Fact]
        public void DebugHistory4_OperationsAreRead()
        {
            var focas = new FocasEx("127.0.0.1", isDebug: true) { IsHistory4 = true };
            Assert.True(focas.Connect());
            var items = focas.ReadNewHistory();
            Assert.Equal(21, items.Count);
            Assert.Equal(10, items.Count(x => x.IsUserOperation));
            // Passing false drops the leading no= part, so the text starts directly with rec_type;
            // in this format the last record has type 3.
            Assert.StartsWith("rec_type=3 evnt_type=0 year=", items.Last().GetKeyText(false));
        }

        [Fact]
        public void CncHistory_OperationsComeWithTheirDateAndTime()
        {
            var (cnc, focas) = Start(T0);
            using (cnc)
            {
                cnc.KeyOperation(65);
                cnc.SignalChange(12, 0, 1, 3);
                var items = focas.ReadNewHistory();
                // date, time, key, signal
                Assert.Equal(new short[] { 3, 4, 0, 1 }, items.Select(x => ((Focas1.ODBHIS_data)x.DepRec).rec_type).ToArray());
                var op = items.Single(x => x.IsUserOperation);
                // The key is record 3 because the date and time records take numbers 1 and 2.
                Assert.Equal("no=3 rec_type=0 mdi_key_code=65 mdi_pw_flag=0", op.GetKeyText());
                // The operation carries the date and time in effect when it was recorded, here the
                // controller clock T0.
                Assert.Equal(T0, op.Time.DateTime);

                // a second later: a time record and the key
                cnc.Clock = () => T0.AddSeconds(1);
                cnc.KeyOperation(66);
                var added = focas.ReadNewHistory();
                // Within the same day only a time record precedes the new key; no second date
                // record is added.
                Assert.Equal(new short[] { 4, 0 }, added.Select(x => ((Focas1.ODBHIS_data)x.DepRec).rec_type).ToArray());
                Assert.Equal(T0.AddSeconds(1), added.Last().Time.DateTime);
            }
        }

        [Fact]
        public void CncHistory_ReadsMoreThanTenRecordsAndFollowsTheShiftOfAFullHistory()
        {
            var (cnc, focas) = Start(T0);
            using (cnc)
            {
                // Capacity caps how many records the controller keeps; 25 keys plus the date and
                // time records make 27, which fits in 30.
                cnc.Capacity = 30;
                for (byte i = 0; i < 25; i++) { cnc.KeyOperation(i); }
                var first = focas.ReadNewHistory();
                Assert.Equal(27, first.Count);
                // Reading 25 operations takes more than one request of ten records, and the key
                // codes must come back in order 0 to 24.
                Assert.Equal(Enumerable.Range(0, 25).ToArray(), first.Where(x => x.IsUserOperation).Select(x => (int)((Focas1.ODBHIS_data)x.DepRec).mdi_key_code).ToArray());

                // eight more: the history is full and the oldest five drop out
                for (byte i = 100; i < 108; i++) { cnc.KeyOperation(i); }
                var added = focas.ReadNewHistory();
                // 27 + 8 = 35 records against a capacity of 30 shift the numbering down by five,
                // yet the read must return exactly the eight new keys and no older record.
                Assert.Equal(Enumerable.Range(100, 8).ToArray(), added.Select(x => (int)((Focas1.ODBHIS_data)x.DepRec).mdi_key_code).ToArray());
                // After the shift the newest key sits at the last slot, number 30.
                Assert.Equal(30, added.Last().No);
            }
        }

        [Fact]
        public void CncHistory4_RecordsOfSeveralBuffersCarryTheirTime()
        {
            var (cnc, focas) = Start(T0, history4: true);
            using (cnc)
            {
                // Capacity 200 keeps all 101 records from shifting.
                cnc.Capacity = 200;
                for (var i = 0; i < 50; i++)
                {
                    // A fresh local t per iteration is needed because the for variable i is shared
                    // across iterations, so a lambda capturing it would see later values.
                    var t = T0.AddSeconds(i);
                    cnc.Clock = () => t;
                    cnc.KeyOperation((byte)i);
                }
                // date and 50 x (time, key): more than one 1024-byte buffer
                var items = focas.ReadNewHistory();
                Assert.Equal(101, items.Count);
                var ops = items.Where(x => x.IsUserOperation).ToList();
                Assert.Equal(50, ops.Count);
                // T0 plus 49 seconds is the time of the last key, carried over although its
                // records lie past the first buffer.
                Assert.Equal(T0.AddSeconds(49), ops.Last().Time.DateTime);
                Assert.Equal("rec_type=0 key_code=49 pw_flag=0 pth_no=1 ex_flag=0 hour=10 minute=21 second=19", ops.Last().GetKeyText(false));
            }
        }

        [Fact]
        public void Sampling_StandsByUntilTheCycleThenContinuesAndEnds()
        {
            // now is captured by the Clock lambda, so assigning it later moves the controller
            // clock without replacing Clock.
            var now = T0;
            var (cnc, focas) = Start(T0);
            using (cnc)
            {
                cnc.Clock = () => now;
                Assert.True(focas.StartSampling(100, 1, 2));
                // Before any cycle runs, the read reports CncStandBy rather than failing.
                Assert.Equal(FocasEx.ReadResult.ReadStatus.CncStandBy, focas.ReadSampling().Status);

                // A one-second cycle read at 350 ms is still running, so the result is a
                // successful partial read with Continuation.
                cnc.RunCycle(TimeSpan.FromSeconds(1));
                now = T0.AddMilliseconds(350);
                var part = focas.ReadSampling();
                Assert.True(part.IsSuccess);
                Assert.Equal(FocasEx.ReadResult.ReadStatus.Continuation, part.Status);
                Assert.Equal(3, part.SamplingCount);
                Assert.Equal(2, part.Count);

                // At two seconds the one-second cycle is over and the read reports End.
                now = T0.AddSeconds(2);
                var rest = focas.ReadSampling();
                Assert.Equal(FocasEx.ReadResult.ReadStatus.End, rest.Status);
                Assert.Equal(7, rest.SamplingCount);
                // EndSampling is still called after End and must succeed.
                Assert.True(focas.EndSampling());
            }
        }

        [Fact]
        public void Connect_FailsWithoutCncAndALostCncDisconnects()
        {
            var (cnc, focas) = Start(T0);
            var port = cnc.Port;
            // Disposing the controller under a live connection makes the next history read throw
            // InvalidOperationException and clears IsConnected.
            cnc.Dispose();
            Assert.Throws<InvalidOperationException>(() => focas.ReadNewHistory());
            Assert.False(focas.IsConnected);
            // A new FocasEx on the freed port returns false from Connect instead of throwing.
            Assert.False(new FocasEx("127.0.0.1", (ushort)port, 1).Connect());
        }

        [Fact]
        public void RecordText_AndUserOperation_FollowTheRecordType()
        {
            // Items are built directly with an empty DateOrTime so only the text and type logic
            // run; Old wraps an ODBHIS_data record numbered 3 and New an ODBOPHIS4 record numbered
            // 4, and that number appears as no= in the text.
            var none = new FocasEx.HistoryRecordItem.DateOrTime();
            FocasEx.HistoryRecordItem Old(short type) => new FocasEx.HistoryRecordItem(3, new Focas1.ODBHIS_data { rec_type = type, alm_alm_grp = 2, alm_alm_no = 105 }, none);
            FocasEx.HistoryRecordItem New(short type) { var r = new Focas1.ODBOPHIS4(); r.rec_head.rec_type = type; return new FocasEx.HistoryRecordItem(4, r, none); }

            // Alarm type 7 lists group, number and axis; the axis shows 0 because it was left
            // unset.
            Assert.Equal("no=3 rec_type=7 alm_alm_grp=2 alm_alm_no=105 alm_axis_no=0", Old(7).GetKeyText());
            // An unknown type in this format gives a marker without inner spaces, while the
            // ODBOPHIS4 format uses one with spaces.
            Assert.Equal("rec_type=9 !!Unknown!!", Old(9).GetKeyText(false));
            // In this format types 0, 5 and 10 count as user operations while 1 and 6 do not.
            Assert.Equal(new[] { true, false, true, false, true }, new short[] { 0, 1, 5, 6, 10 }.Select(x => Old(x).IsUserOperation).ToArray());

            Assert.Equal("no=4 rec_type=6 Ignore message", New(6).GetKeyText());
            // Type -1 yields the rec_type prefix followed by an empty description, not the unknown
            // marker.
            Assert.Equal("rec_type=-1 ", New(-1).GetKeyText(false));
            Assert.Equal("rec_type=13 !! Unknown !!", New(13).GetKeyText(false));
            // In the ODBOPHIS4 format only type 0 of these counts as a user operation, so type 5
            // is treated differently here than in ODBHIS_data.
            Assert.Equal(new[] { true, false, false }, new short[] { 0, 3, 5 }.Select(x => New(x).IsUserOperation).ToArray());

            // A record that is neither struct gives empty text and is not a user operation.
            var unknown = new FocasEx.HistoryRecordItem(1, "other", none);
            Assert.Equal("", unknown.GetKeyText());
            Assert.False(unknown.IsUserOperation);
        }
    }

    /// <summary>016 KMLL's robot client against the robot controller stand-in (stubs/FanucRobot), its ini configs and table plan.</summary>
    public class KmllRobotTests
    {
        /// <summary>
        /// Settable config handed to Robot.Init and FtpSeq, defaulting to the local host,
        /// Earlier7DA4 and FtpDebug on; Open overwrites Port with the controller's.
        /// </summary>
        class RobotConfig : IFanucRobotConfig
        {
            public bool IsDebug { get; set; }
            public string IpAddress { get; set; } = "127.0.0.1";
            public int Port { get; set; }
            public RobotVersionType RobotVersion { get; set; } = RobotVersionType.Earlier7DA4;
            public bool FtpDebug { get; set; } = true;
            public RobotPartsNoConfig RobotPartsNoConfig { get; set; } = new RobotPartsNoConfig();
            public string FtpTempDir { get; set; } = "";
        }

        /// <summary>
        /// Starts a RobotController on a free port with a 50 ms line time, points the config at it,
        /// and requires Init, Open and IsConnect to succeed; callers own the controller's disposal.
        /// </summary>
        static (RobotController, Robot) Open(RobotConfig config = null)
        {
            var controller = new RobotController { LineTime = TimeSpan.FromMilliseconds(50) };
            controller.Start(0);
            config = config ?? new RobotConfig();
            config.Port = controller.Port;
            var robot = new Robot();
            Assert.True(robot.Init(config));
            Assert.True(robot.Open());
            Assert.True(robot.IsConnect);
            return (controller, robot);
        }

        static string NewTempDir()
        {
            // A GUID without hyphens keeps each directory unique across runs.
            var d = Path.Combine(Path.GetTempPath(), "kmll_" + Guid.NewGuid().ToString("N"));
            Directory.CreateDirectory(d);
            return d;
        }

        [Fact]
        public void Robot_ReadsAlarmPositionAndTask()
        {
            var (controller, robot) = Open();
            using (controller)
            {
                // All values are set before the refresh because LastData only changes in
                // RefreshLastData.
                controller.Alarms.Add(new RobotController.Alarm { Id = 11, Number = 1, Message = "SRVO-001 操作パネル非常停止" });
                new float[] { 500, 20, 300, 180, 0, 90, 1, 2, 3 }.CopyTo(controller.WorldPos, 0);
                controller.UserFrames[15] = new float[] { 100, 10, 50 };

                robot.RefreshLastData();
                var data = robot.LastData;
                Assert.True(data.Valid);
                Assert.True(data.HasAlarm);
                Assert.Equal("SRVO-001 操作パネル非常停止", data.Alarm.AlarmMessage);
                // World X 500 minus frame 15's X 100 gives the user X of 400 checked below.
                Assert.Equal(500f, data.CurPosW.HandRobotAxisX);
                // Earlier7DA4 reads the user position in frame 15
                Assert.Equal(400f, data.CurPosU.HandRobotAxisX);
                Assert.Equal(15, data.CurPosU.UF);
                Assert.Equal(0, data.Task.State);
                var hand = robot.CreateHandlingRobotData();
                // WorldR is the sixth world value (90), World3 the ninth (3), and UserZ is world Z
                // 300 minus frame Z 50, giving 250.
                Assert.Equal((90f, 3f, 250f), (hand.WorldR, hand.World3, hand.UserZ));

                // without the controller the connection drops and the data empties
                controller.Dispose();
                robot.RefreshLastData();
                Assert.False(robot.IsConnect);
                Assert.False(robot.LastData.Valid);
            }
        }

        [Fact]
        public void Robot_DebugMode_SimulatesWithoutARobot()
        {
            var robot = new Robot();
            // Debug mode with an empty address: Init and Open succeed with no controller, and
            // refreshes take values from DebugKeys.
            Assert.True(robot.Init(new RobotConfig { IsDebug = true, IpAddress = "", RobotPartsNoConfig = new RobotPartsNoConfig { ReadEnabled = true } }));
            Assert.True(robot.Open());
            robot.DebugKeys["AlarmNumber"] = "12";
            robot.DebugKeys["ProgName"] = "PRG1";
            robot.DebugKeys["PartsNoRegister"] = "P-7";
            robot.RefreshLastData();
            Assert.True(robot.LastData.Valid);
            // ParentProg comes back as ParentDEBUG1 although no key for it was set.
            Assert.Equal((12, "PRG1", "ParentDEBUG1"), (robot.LastData.Alarm.AlarmNumber, robot.LastData.Task.ProgName, robot.LastData.Task.ParentProg));
            Assert.Equal("P-7", robot.GetPartsNoRegisterValue());
            // ReadUO returns one value per requested signal, four here.
            Assert.Equal(4, robot.ReadUO(1, 4).Count);
        }

        [Fact]
        public void Robot_SetRobotStyleNoAndStart_RunsTheStyleProgram()
        {
            var (controller, robot) = Open();
            using (controller)
            using (var stop = new CancellationTokenSource())
            {
                // A background thread refreshes LastData every 50 ms during the call, so whatever
                // the call reads from LastData stays current.
                var refresher = new Thread(() => { while (!stop.IsCancellationRequested) { robot.RefreshLastData(); Thread.Sleep(50); } });
                refresher.Start();
                try
                {
                    Assert.True(robot.SetRobotStyleNoAndStart(5));
                }
                finally
                {
                    // Cancel then Join in finally stop the thread even when the assertion throws,
                    // so it ends before the controller is disposed.
                    stop.Cancel();
                    refresher.Join();
                }
                // Style 5 selects program STYLE_PRG_05, zero-padded to two digits.
                Assert.Equal("STYLE_PRG_05", robot.LastData.Task.ProgName);
                // UO 11 and 13 and SDO 9 and 11 are left on after the start.
                Assert.Equal(new short[] { 1, 0, 1, 0, 0, 0, 0, 0 }, robot.ReadUO(11, 8).ToArray());
                Assert.Equal(new short[] { 1, 0, 1, 0, 0, 0, 0, 0, 0, 0 }, robot.ReadSDO(9, 10).ToArray());
            }
        }

        [Fact]
        public void Robot_SetRobotStyleNoAndStart_FailsWhenCommandsAreDisabled()
        {
            var (controller, robot) = Open();
            using (controller)
            {
                // With the command-enable UO cleared the start fails, and TaskState 0 shows
                // nothing was run.
                controller.Io("UO")[RobotController.CmdEnableUo] = 0;
                Assert.False(robot.SetRobotStyleNoAndStart(3));
                Assert.Equal(0, controller.TaskState);
            }
        }

        [Fact]
        public void Robot_PartsNoIsReadFromTheConfiguredRegister()
        {
            var number = new RobotConfig { RobotPartsNoConfig = new RobotPartsNoConfig { ReadEnabled = true, RegisterNo = 100 } };
            var (controller, robot) = Open(number);
            using (controller)
            {
                // Number register 100 holding 1234 comes back as the text 1234 after a refresh.
                controller.NumRegs[100] = 1234;
                robot.RefreshLastData();
                Assert.Equal("1234", robot.GetPartsNoRegisterValue());
            }

            var text = new RobotConfig { RobotPartsNoConfig = new RobotPartsNoConfig { ReadEnabled = true, RegisterNo = 7, RobotRegisterType = RobotRegisterType.String } };
            (controller, robot) = Open(text);
            using (controller)
            {
                // With RobotRegisterType.String register 7 is read as a string register, non-ASCII
                // text included.
                controller.StrRegs[7] = "品番A-01";
                robot.RefreshLastData();
                Assert.Equal("品番A-01", robot.GetPartsNoRegisterValue());
            }

            (controller, robot) = Open();
            using (controller)
            {
                // With parts-number reading left at its default the value is an empty string.
                Assert.Equal("", robot.GetPartsNoRegisterValue());
            }
        }

        [Fact]
        public void FtpSeq_ListsAndReadsProgramsFromTheRobot()
        {
            using (var controller = new RobotController())
            {
                var listing = string.Join("\r\n", "/PROG  A01_HANDLING_MAIN_001", "/ATTR", "COMMENT = \"搬送\";", "/MN",
                    "   1:  UFRAME_NUM=1 ;", "   2:  !ワーク取出し ;", "   3:J P[1] 100% FINE    ;", "/POS", "/END");
                controller.Programs["A01_HANDLING_MAIN_001"] = listing;
                controller.Programs["HOME"] = "/PROG HOME\r\n/MN\r\n/END";
                // Both ports are chosen by the system; the FTP one reaches FtpSeq as host:port
                // inside IpAddress.
                controller.Start(0, 0);
                var ftp = new FtpSeq(new RobotConfig { FtpDebug = false, IpAddress = "127.0.0.1:" + controller.FtpPort, FtpTempDir = NewTempDir() });

                // Before UpdateFtpFileList the name comes back unchanged; once the listing is
                // loaded the stored file carrying the A01_ prefix is found.
                Assert.Equal("HANDLING_MAIN_001", ftp.FixPrgName("HANDLING_MAIN_001"));
                ftp.UpdateFtpFileList(true);
                Assert.Equal("A01_HANDLING_MAIN_001", ftp.FixPrgName("HANDLING_MAIN_001"));
                // shorter names are kept as they are
                Assert.Equal("HANDLING_MAIN", ftp.FixPrgName("HANDLING_MAIN"));

                // Only the /MN section is kept: its header becomes an empty first line, and each
                // body line loses its number and colon but keeps the text after them, spaces
                // included; a missing program gives an empty array.
                Assert.Equal(new[] { "", "  UFRAME_NUM=1 ;", "  !ワーク取出し ;", "J P[1] 100% FINE    ;" }, ftp.GetPrg("A01_HANDLING_MAIN_001"));
                Assert.Empty(ftp.GetPrg("NOPROG"));
            }
        }

        [Fact]
        public void FtpSeq_DebugReadsTheResourcesAndMarksTheOutputLine()
        {
            // FtpDebug reads programs from built-in resources, so no controller is needed, and
            // lines are stripped as over FTP.
            var ftp = new FtpSeq(new RobotConfig { FtpDebug = true });
            ftp.UpdateFtpFileList(true);
            Assert.Equal("A01_HANDLING_MAIN_002", ftp.FixPrgName("HANDLING_MAIN_002"));
            var lines = ftp.GetPrg("STYLE_PRG_01");
            Assert.Equal(11, lines.Length);
            Assert.Equal("", lines[0]);
            Assert.Equal("  !ワーク取出し ;", lines[3]);
            Assert.Equal("  !DEKIDAKA ;", lines[6]);
            // An empty name gives an empty array rather than an exception.
            Assert.Empty(ftp.GetPrg(""));
        }

        [Fact]
        public void Configs_WriteAndReadBack()
        {
            var dir = NewTempDir();
            var fft = new FftConfig { Enabled = true, InputMode = FftInputMode.AD, HzMin = 20, HzMax = 5000, ChCount = 2, SelectRangeEnabled = true };
            // SelectRangeInfos is keyed by range number; only range 3 is marked Used, so one valid
            // range should survive the round-trip.
            fft.SelectRangeInfos[3].Used = true;
            fft.SelectRangeInfos[3].Ch = 2;
            fft.SelectRangeInfos[3].HzStart = 100;
            fft.SelectRangeInfos[3].HzEnd = 200;
            fft.SelectRangeInfos[3].MeasType = FftSelectRangeMeasType.Average;
            var sampling = new HighSamplingConfig { HighSamplingInterval = 250, HighSpeedMeasMacroNo = 500 };
            sampling.ADConfig.DeviceName = "AD-1";
            sampling.Csv.SrcDir = @"C:\Csv";
            var parts = new RobotPartsNoConfig { ReadEnabled = true, RegisterNo = 12, RobotRegisterType = RobotRegisterType.String };
            parts.ValueNoInfoList[0].Value = "A";
            parts.ValueNoInfoList[0].No = "P-1";
            // Each config is written to an ini named after its type and read into a fresh default
            // instance at the same index, so the two arrays must stay aligned.
            var configs = new Ralvero.Common.Data.ConfigBase[] { fft, sampling, new AiAlarmConfig { Enabled = true },
                new ProcessSupplementConfig { Enabled = true, SrcDirName = @"D:\Sup" }, parts };
            var copies = new Ralvero.Common.Data.ConfigBase[] { new FftConfig(), new HighSamplingConfig(), new AiAlarmConfig(), new ProcessSupplementConfig(), new RobotPartsNoConfig() };

            for (var i = 0; i < configs.Length; i++)
            {
                var path = Path.Combine(dir, configs[i].GetType().Name + ".ini");
                Assert.True(configs[i].Write(path));
                Assert.True(copies[i].Read(path));
            }

            var fft2 = (FftConfig)copies[0];
            Assert.Equal((FftInputMode.AD, 20, 5000, 2), (fft2.InputMode, fft2.HzMin, fft2.HzMax, fft2.ChCount));
            // The single valid range is named from its key 3, zero-padded to three digits.
            Assert.Equal("FFT003", fft2.ValidSelectRanges.Single().Name);
            Assert.Equal((2, 100, 200, FftSelectRangeMeasType.Average), (fft2.SelectRangeInfos[3].Ch, fft2.SelectRangeInfos[3].HzStart, fft2.SelectRangeInfos[3].HzEnd, fft2.SelectRangeInfos[3].MeasType));
            var sampling2 = (HighSamplingConfig)copies[1];
            Assert.Equal((250, 500, "AD-1", @"C:\Csv"), (sampling2.HighSamplingInterval, sampling2.HighSpeedMeasMacroNo, sampling2.ADConfig.DeviceName, sampling2.Csv.SrcDir));
            Assert.True(((AiAlarmConfig)copies[2]).Enabled);
            Assert.Equal(@"D:\Sup", ((ProcessSupplementConfig)copies[3]).SrcDirName);
            var parts2 = (RobotPartsNoConfig)copies[4];
            // ValueNoInfoList comes back with 30 entries although only the first was filled.
            Assert.Equal((true, 12, RobotRegisterType.String, 30), (parts2.ReadEnabled, parts2.RegisterNo, parts2.RobotRegisterType, parts2.ValueNoInfoList.Count));
            Assert.Equal(("A", "P-1"), (parts2.ValueNoInfoList[0].Value, parts2.ValueNoInfoList[0].No));
        }

        [Fact]
        public void FftConfig_ValidateKeepsTheRangesInsideEachOther()
        {
            // HzMin 5 above HzMax 3, two channels in Csv mode and a removed key 10 give Validate
            // values to correct.
            var fft = new FftConfig { InputMode = FftInputMode.Csv, HzMin = 5, HzMax = 3, ChCount = 2 };
            fft.SelectRangeInfos.Remove(10);
            fft.SelectRangeInfos[1].Used = true;
            fft.SelectRangeInfos[1].HzStart = 1;
            fft.SelectRangeInfos[1].HzEnd = 20000;
            fft.Validate();
            // Both limits end at 10 and ChCount at 1, and key 10 is restored.
            Assert.Equal((10, 10, 1), (fft.HzMin, fft.HzMax, fft.ChCount));
            Assert.True(fft.SelectRangeInfos.ContainsKey(10));
            // Range 1 from 1 to 20000 is pulled inside the overall 10 to 10 range.
            Assert.Equal((10, 10), (fft.SelectRangeInfos[1].HzStart, fft.SelectRangeInfos[1].HzEnd));

            var used = new FftConfig { Enabled = true, SelectRangeEnabled = true };
            used.SelectRangeInfos[2].Used = true;
            // ValidateFftRange throws where Validate corrects in place; here FFT and range
            // selection are on and a used range has no frequencies set.
            Assert.Throws<InvalidOperationException>(() => used.ValidateFftRange());
        }

        [Fact]
        public void RobotPartsNoConfig_PairsNarrowNumbersAndRoundTripAsCsv()
        {
            var parts = new RobotPartsNoConfig();
            parts.ValueNoInfoList[0].Value = "１２.50";
            parts.ValueNoInfoList[0].No = "P-12";
            parts.ValueNoInfoList[1].Value = "12.5";
            parts.ValueNoInfoList[1].No = "P-13";
            parts.Validate();
            // Validate turns the full-width digits into narrow ones and drops the trailing zero,
            // so 12.50 becomes 12.5.
            Assert.Equal("12.5", parts.ValueNoInfoList[0].Value);
            // Equal values paired with different numbers are not reported as duplicates.
            Assert.False(parts.CheckInfoListDuplicate());

            var other = new RobotPartsNoConfig();
            // The CSV carries only the two filled pairs, so the list holds two entries until
            // Validate pads it back to 30.
            other.SetRobotValueNoPair(parts.GetValueNoSetCsvBytes());
            Assert.Equal(new[] { "12.5:P-12", "12.5:P-13" }, other.ValueNoInfoList.Select(x => x.Value + ":" + x.No).ToArray());
            other.Validate();
            Assert.Equal(30, other.ValueNoInfoList.Count);
        }

        [Fact]
        public void TableGraph_DrawsGroovesAndThePitchLabel()
        {
            using (var chart = new TChartEx { Width = 800, Height = 400 })
            {
                var graph = new SupportMultiWorkLargeTableGraph(chart) { GrooveNum = 10 };
                graph.Draw();
                var labels = chart.XAxis.Labels.Items;
                Assert.Equal(10, labels.Count);
                Assert.Equal(("1", "10"), (labels[0].Text, labels[9].Text));
                // Ten grooves put labels from 100 to 4900, a step of 4800 / 9, about 533.33.
                Assert.Equal(100d, labels[0].Value, 6);
                Assert.Equal(4900d, labels[9].Value, 6);

                using (var bmp = new Bitmap(800, 400))
                {
                    chart.DrawToBitmap(bmp, new Rectangle(0, 0, 800, 400));
                    var yellow = Color.LightYellow.ToArgb();
                    var found = false;
                    // Stepping by two in each direction scans a quarter of the pixels looking for
                    // the LightYellow fill.
                    for (var x = 0; x < bmp.Width && !found; x += 2)
                        for (var y = 0; y < bmp.Height && !found; y += 2)
                            found = bmp.GetPixel(x, y).ToArgb() == yellow;
                    Assert.True(found);
                }
            }
        }
    }
}
