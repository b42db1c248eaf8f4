// Stand-in for a welding robot controller (see ControllerCore.cs): serves one robot's remote port
// (TCP) and monitor stream (UDP, and a serial line when --serial names one end of a pty pair) on
// this machine, for Bridavel's robot connection.
//   mono RobotController.exe [--robot 1] [--ip 127.0.0.2] [--port 3010] [--udp 3012]
//        [--serial /tmp/ttyCtrl] [--limits file] [--joints j1,..,j6] [--model csv[:name]] [--tool x,y,z,a,b,c] [--sweep]
//        [--jobs folder] [--jobport 3011]
// --limits: 15 lines "min max" (robot axes 1-9, positioner 1-6) equal to Bridavel's settings, so
// the connection raises no "soft limits differ" question. --model: the arm's row in Bridavel's master+robot.csv
// (file or file:name) and --tool x,y,z,a,b,c (mm, deg; the cell's torch): a pose the program writes then
// moves the joints there (without --model the joints stay). --sweep turns J1 back and forth while
// reporting "moving". Commands on standard input: "j a b c d e f" moves the arm to those joints (60 deg/s
// an axis, "moving" until they are reached), "quit" ends.
// --jobs folder: the robot's job files (BDhhx/J-ll.RBT, as the program writes them), served for the job
// editor's job receive/send (JobPort.cs) on 127.0.0.1 (JobEditor.ini [COMM_n] IP) at the remote port + 1
// (3011 for robot 1, the ini's port), or --jobport.
using System;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Net;
using System.Threading;
using StandIns;

static class Program
{
    static int Main(string[] args)
    {
        int robot = 1;
        string ip = "127.0.0.2", serial = null, limits = null, joints = null, model = null, tool = null, jobs = null;
        int port = 0, udp = 0, jobport = 0;
        bool sweep = false;
        for (int i = 0; i < args.Length; i++)
        {
            string a = args[i];
            Func<string> next = () => args[++i];
            switch (a)
            {
                case "--robot": robot = int.Parse(next()); break;
                case "--ip": ip = next(); break;
                case "--port": port = int.Parse(next()); break;
                case "--udp": udp = int.Parse(next()); break;
                case "--serial": serial = next(); break;
                case "--limits": limits = next(); break;
                case "--joints": joints = next(); break;
                case "--model": model = next(); break;
                case "--tool": tool = next(); break;
                case "--sweep": sweep = true; break;
                case "--jobs": jobs = next(); break;
                case "--jobport": jobport = int.Parse(next()); break;
                default: Console.Error.WriteLine("unknown argument " + a); return 2;
            }
        }
        if (port == 0) port = 3000 + robot * 10;
        if (udp == 0) udp = port + 2;
        if (jobport == 0) jobport = port + 1;

        var state = new RobotState();
        if (limits != null)
        {
            var lines = File.ReadAllLines(limits).Where(l => l.Trim() != "").ToArray();
            for (int i = 0; i < 15 && i < lines.Length; i++)
            {
                var v = lines[i].Split(new[] { ' ', '\t', ',' }, StringSplitOptions.RemoveEmptyEntries);
                state.LimitMin[i] = double.Parse(v[0], CultureInfo.InvariantCulture);
                state.LimitMax[i] = double.Parse(v[1], CultureInfo.InvariantCulture);
            }
        }
        if (joints != null)
            state.Joints = joints.Split(',').Select(s => double.Parse(s, CultureInfo.InvariantCulture)).ToArray();

        if (model != null)
        {
            int colon = model.LastIndexOf(':');
            state.Model = colon > 1 ? ArmModel.FromCsv(model.Substring(0, colon), model.Substring(colon + 1)) : ArmModel.FromCsv(model, null);
        }
        if (tool != null)
        {
            var t = tool.Split(',').Select(s => double.Parse(s, CultureInfo.InvariantCulture)).ToArray();
            state.Tool = new[] { 1, (int)Math.Round(t[0] * 100), (int)Math.Round(t[1] * 100), (int)Math.Round(t[2] * 100), (int)Math.Round(t[3] * 100), (int)Math.Round(t[4] * 100), (int)Math.Round(t[5] * 100) };
        }
        var address = IPAddress.Parse(ip);
        var remote = new RemotePort(state, address, port);
        var stream = new MonitorStream(state);
        var monitor = new UdpMonitor(state, stream, address, udp);
        remote.Start();
        monitor.Start();
        if (serial != null) new SerialMonitor(state, stream, serial).Start();
        JobPort jobPort = null;
        if (jobs != null) { jobPort = new JobPort(jobs, IPAddress.Loopback, jobport); jobPort.Start(); }
        Console.WriteLine("controller R{0} on {1}: remote tcp {2}, monitor udp {3}{4}{5}", robot, ip, port, udp, serial != null ? ", serial " + serial : "",
                          jobs != null ? ", jobs " + jobs + " on 127.0.0.1 tcp " + jobport : "");

        if (sweep)
            new Thread(() =>
            {
                double t = 0;
                while (!state.ExitRequested)
                {
                    Thread.Sleep(100);
                    t += 0.1;
                    lock (state.Sync) { state.Joints[0] = 30 * Math.Sin(t / 2); state.Moving = true; }
                }
            }) { IsBackground = true }.Start();

        // A "j" line's joints: the arm goes there at 60 deg/s an axis, reported "moving" until it is there.
        double[] goal = null;
        new Thread(() =>
        {
            while (!state.ExitRequested)
            {
                Thread.Sleep(50);
                lock (state.Sync)
                {
                    if (goal == null) continue;
                    bool there = true;
                    for (int k = 0; k < 6; k++)
                    {
                        double d = goal[k] - state.Joints[k];
                        state.Joints[k] += Math.Max(-3, Math.Min(3, d));
                        there &= Math.Abs(d) <= 3;
                    }
                    state.Moving = !there;
                    if (there) goal = null;
                }
            }
        }) { IsBackground = true }.Start();

        string line = null;
        while (!state.ExitRequested && (line = Console.ReadLine()) != null)
        {
            var w = line.Split(new[] { ' ' }, StringSplitOptions.RemoveEmptyEntries);
            if (w.Length == 0) continue;
            if (w[0] == "quit") break;
            if (w[0] == "j" && w.Length == 7)
                lock (state.Sync) goal = w.Skip(1).Select(x => double.Parse(x, CultureInfo.InvariantCulture)).ToArray();
        }
        // Without standard input (started in the background), keep serving.
        while (!state.ExitRequested && line == null) Thread.Sleep(500);
        remote.Stop();
        monitor.Stop();
        jobPort?.Stop();
        return 0;
    }
}
