// Example of the device libraries: 002's FocasEx reads a CNC's operation history and one load-sampling cycle,
// 016's Robot reads a robot's alarm, position and part-number register and starts a style.
// Start: mono DeviceLibraries.exe [cncAddress=127.0.0.1] [cncPort=8193] [robotAddress=127.0.0.1] [robotPort=60008]
using System;
using System.Threading;
using Ralvero.VALVARIO.KML.Machine.Focas;
using Ralvero.VALVARIO.KMLL.FanucRobot;

namespace DeviceLibraries
{
    static class Program
    {
        /// <summary>
        /// Fixed robot settings for the example; only the address and port come from the command
        /// line, and part-number reading is switched on for the register printed below.
        /// </summary>
        class RobotConfig : IFanucRobotConfig
        {
            public bool IsDebug => false;
            public string IpAddress { get; set; }
            public int Port { get; set; }
            public RobotVersionType RobotVersion => RobotVersionType.Earlier7DA4;
            public bool FtpDebug => false;
            public RobotPartsNoConfig RobotPartsNoConfig { get; } = new RobotPartsNoConfig { ReadEnabled = true };
            public string FtpTempDir => System.IO.Path.GetTempPath();
        }

        /// <summary>
        /// Returns the argument at position i, or the default when fewer were given; with one
        /// argument, Arg(args, 1, "8193") gives "8193".
        /// </summary>
        static string Arg(string[] args, int i, string value) => args.Length > i ? args[i] : value;

        static void Main(string[] args)
        {
            // ushort.Parse throws on a port that is not a number or is above 65535, so a bad CNC
            // port ends the run before the robot part.
            Cnc(Arg(args, 0, "127.0.0.1"), ushort.Parse(Arg(args, 1, "8193")));
            Robot(Arg(args, 2, "127.0.0.1"), int.Parse(Arg(args, 3, "60008")));
        }

        static void Cnc(string address, ushort port)
        {
            var focas = new FocasEx(address, port, 2);
            if (!focas.Connect())
            {
                Console.WriteLine($"CNC: can't connect to {address}:{port}");
                return;
            }
            Console.WriteLine($"CNC {address}:{port} operation history:");
            foreach (var item in focas.ReadNewHistory())
            {
                Console.WriteLine($"  {item.Time.DateTime:yyyy-MM-dd HH:mm:ss} {item.GetKeyText()}");
            }
            Console.WriteLine("CNC load sampling of axes 1 and 2 (waiting for a machining cycle):");
            focas.StartSampling(100, 1, 2);
            FocasEx.ReadResult result;
            // Polls every 500 ms and prints each successful read that is past stand-by; the loop
            // ends only when a read fails or the status reaches End.
            do
            {
                Thread.Sleep(500);
                result = focas.ReadSampling();
                if (result.IsSuccess && result.Status != FocasEx.ReadResult.ReadStatus.CncStandBy)
                {
                    // result[0] and result[1] hold the samples of the first and second axes passed
                    // to StartSampling.
                    Console.WriteLine($"  {result.Status}: {result.SamplingCount} samples, axis 1 {string.Join(" ", result[0])}, axis 2 {string.Join(" ", result[1])}");
                }
            } while (result.IsSuccess && result.Status != FocasEx.ReadResult.ReadStatus.End);
            // Only reached after the loop ends; the early return on a failed connect skips both
            // calls.
            focas.EndSampling();
            focas.Disconnect();
        }

        static void Robot(string address, int port)
        {
            var robot = new Robot();
            // The checks short-circuit, so Open is tried only after Init succeeds, and the
            // connection is checked only after Open.
            if (!robot.Init(new RobotConfig { IpAddress = address, Port = port }) || !robot.Open() || !robot.IsConnect)
            {
                Console.WriteLine($"Robot: can't connect to {address}:{port}");
                return;
            }
            // LastData is read right after this refresh, so the alarm and position printed are
            // current.
            robot.RefreshLastData();
            var data = robot.LastData;
            Console.WriteLine($"Robot {address}:{port}");
            Console.WriteLine(data.HasAlarm ? $"  alarm {data.Alarm.AlarmNumber}: {data.Alarm.AlarmMessage}" : "  no alarm");
            var w = data.CurPosW;
            Console.WriteLine($"  position X {w.HandRobotAxisX} Y {w.HandRobotAxisY} Z {w.HandRobotAxisZ} W {w.HandRobotAxisW} P {w.HandRobotAxisP} R {w.HandRobotAxisR}");
            Console.WriteLine($"  R[{robot.Config.RobotPartsNoConfig.RegisterNo}] = {robot.GetPartsNoRegisterValue()}");

            // the style start waits for the task state, which only a refresh reads
            var refreshing = true;
            var refresher = new Thread(() => { while (refreshing) { robot.RefreshLastData(); Thread.Sleep(100); } });
            refresher.Start();
            var started = robot.SetRobotStyleNoAndStart(1);
            // Stopping the flag and joining ensures no background refresh is still running when
            // LastData.Task is read for the printout.
            refreshing = false;
            refresher.Join();
            Console.WriteLine($"  style 1 start: {(started ? "started " + robot.LastData.Task.ProgName : "failed")}");
            robot.Close();
        }
    }
}
