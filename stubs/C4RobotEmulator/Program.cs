// Stand-in for the robot emulator program that Bridavel's frmEmulator starts
// (Emulator\C4RobotEmulator_2022_MFC.exe, ..._E_MFC.exe). The real one runs the controller's
// software on a PC; this one does the file steps and serves the emulator links with a plain
// playback of the jobs it was given:
//   -rbt2ram -rbt="<job folder>" -ram="<file>" -no=N [-c5]   packs the job folder into the .ram
//   -ram2rbt -rbt="<job folder>" -ram="<.ramout>" -no=N      unpacks it again
//   -ram="<file>" -ramout="<file>" -no=N [-hispeed] [-skip=..] [-lang=..] [-backup=1]
//       runs: remote port TCP 30N0 and monitor UDP 30N2 on 127.0.0.1 with 378-byte "A" frames;
//       unpacks the .ram into a job folder beside it (RAMTMP/R{N}) and serves it at the job port
//       TCP 30N1 (the controller's job transfer, JobPort.cs), where the job editor sends changed jobs;
//       "start" (mode key 6) plays each job file as move, weld, wait and search phases timed from
//       its steps (a search asks the host's touch simulation); the arm goes to each step's point
//       (a search step: its start) when the machine data names the arm; packs the job folder into the
//       .ramout on a RAM-out request and before it exits; exits when the host stops it (mode key 7)
//       and ends the stream ("BRIDAVEL,End").
using System;
using System.Collections.Generic;
using System.IO;
using System.IO.Compression;
using System.Linq;
using System.Net;
using System.Text;
using System.Threading;
using StandIns;

static class Program
{
    static readonly string[] MachineFiles = { @"BDC30/J-50.RBT", @"BDC70/J-38.RBT" };

    static string Arg(string[] args, string name)
    {
        foreach (var a in args)
            if (a.StartsWith(name + "=")) return a.Substring(name.Length + 1).Trim('"');
        return null;
    }

    /// <summary>Windows paths from Bridavel (backslashes) work here too.</summary>
    static string Local(string p) { return p?.Replace('\\', Path.DirectorySeparatorChar); }

    static int Main(string[] args)
    {
        try
        {
            if (args.Contains("-rbt2ram")) return Pack(Local(Arg(args, "-rbt")), Local(Arg(args, "-ram")));
            if (args.Contains("-ram2rbt")) return Unpack(Local(Arg(args, "-ram")), Local(Arg(args, "-rbt")));
            return Run(Local(Arg(args, "-ram")), Local(Arg(args, "-ramout")), int.Parse(Arg(args, "-no") ?? "1"), args.Contains("-hispeed"));
        }
        catch (Exception ex)
        {
            Console.Error.WriteLine(ex.Message);
            return 1;
        }
    }

    static int Pack(string folder, string ram)
    {
        if (!Directory.Exists(folder)) { Console.Error.WriteLine("no job folder " + folder); return 3; }
        Directory.CreateDirectory(Path.GetDirectoryName(Path.GetFullPath(ram)));
        if (File.Exists(ram)) File.Delete(ram);
        ZipFile.CreateFromDirectory(folder, ram);
        return 0;
    }

    static int Unpack(string ram, string folder)
    {
        if (!File.Exists(ram)) { Console.Error.WriteLine("no ram file " + ram); return 3; }
        Directory.CreateDirectory(folder);
        using (var zip = ZipFile.OpenRead(ram))
            foreach (var e in zip.Entries)
            {
                if (e.FullName.EndsWith("/")) continue;
                var target = Path.Combine(folder, e.FullName.Replace('\\', '/'));
                Directory.CreateDirectory(Path.GetDirectoryName(target));
                e.ExtractToFile(target, true);
            }
        // A controller backup always holds its machine and environment data, in the sizes the program
        // checks (machine 8448 bytes; environment 48 blocks, its header giving the size of its areas as
        // 47 blocks + 66 bytes, as the program reckons them for the default area counts).
        foreach (var f in MachineFiles)
        {
            var target = Path.Combine(folder, f);
            if (File.Exists(target)) continue;
            Directory.CreateDirectory(Path.GetDirectoryName(target));
            var data = new byte[f == MachineFiles[0] ? 8448 : 12288];
            if (f != MachineFiles[0]) { data[4] = 47; data[6] = 66; }
            Encoding.ASCII.GetBytes(DateTime.Now.ToString("yyyyMMddHHmm")).CopyTo(data, 78);   // the header's date
            File.WriteAllBytes(target, data);
        }
        return 0;
    }

    // ---- run ---------------------------------------------------------------------------------

    static RobotState s_State;
    static string s_Ram, s_RamOut, s_Folder;
    static bool s_HiSpeed;
    // playback state, read by the frame builder
    static byte s_OperationStatus;       // 0 stopped, 1 weld, 2 move, 3 wait
    static string s_Code = "";
    static ulong s_Ticks;                // emulated milliseconds
    static readonly uint[] s_Times = new uint[4]; // weld, wait, search, move (ms) since the calc start
    static byte s_CalcFlagHost, s_CalcFlagOut, s_RamOutResponse;
    static volatile bool s_Playing, s_StopRequested;
    static volatile byte[] s_Search;     // the route-search block while a search step waits for the host
    static volatile byte s_SearchAnswer; // the host's result: 3 complete, 4 abort
    static double[] s_SearchFound = new double[3];

    static int Run(string ram, string ramout, int no, bool hispeed)
    {
        s_Ram = ram; s_RamOut = ramout; s_HiSpeed = hispeed;
        // The emulated controller's memory: the RAM's job folder, which the job port reads and writes.
        s_Folder = Path.ChangeExtension(Path.GetFullPath(ram ?? "R" + no + ".ram"), null);
        if (Directory.Exists(s_Folder)) Directory.Delete(s_Folder, true);
        if (ram != null && File.Exists(ram)) Unpack(ram, s_Folder);

        var state = s_State = new RobotState();
        state.ModeCode = 1;
        // Soft limits and self-check values come from the machine data in the RAM (constants
        // 351-380 and 411-416 after the 256-byte header), as the controller software holds them.
        if (ram != null && File.Exists(ram))
            using (var zip = ZipFile.OpenRead(ram))
            {
                var md = zip.Entries.FirstOrDefault(e => e.FullName.Replace('\\', '/') == MachineFiles[0]);
                if (md != null)
                    using (var ms = new MemoryStream())
                    {
                        using (var z = md.Open()) z.CopyTo(ms);
                        var b = ms.ToArray();
                        if (b.Length >= 256 + 416 * 4)
                        {
                            state.RawLimits = Enumerable.Range(350, 30).Select(k => BitConverter.ToInt32(b, 256 + k * 4)).ToArray();
                            for (int k = 0; k < 6; k++) state.SelfCheck[k] = BitConverter.ToInt32(b, 256 + (410 + k) * 4) / 100000.0;
                            // The arm: its axis lengths (constants 101-108, 1/100 mm) and tool 1 (401-406: TX,TY,TZ 1/100 mm, TA,TB,TC 1/100 deg).
                            state.Model = Arm(Enumerable.Range(100, 8).Select(k => BitConverter.ToInt32(b, 256 + k * 4)).ToArray());
                            state.Tool = new[] { 1 }.Concat(Enumerable.Range(400, 6).Select(k => BitConverter.ToInt32(b, 256 + k * 4))).ToArray();
                        }
                    }
            }
        var ip = IPAddress.Loopback;
        var remote = new RemotePort(state, ip, 3000 + no * 10);
        var stream = new MonitorStream(state);
        var monitor = new UdpMonitor(state, stream, ip, 3000 + no * 10 + 2);
        monitor.MakeFrame = () => stream.ACommandFrame(Extras);
        monitor.OnFrame = BCommand;
        remote.OnMode = mode =>
        {
            if (mode == 6) StartPlayback();
            if (mode == 7) { s_Playing = false; s_StopRequested = true; }
        };
        monitor.OnEnd = () => { if (s_StopRequested) state.ExitRequested = true; };
        var jobPort = new JobPort(s_Folder, ip, 3000 + no * 10 + 1);
        remote.Start();
        monitor.Start();
        jobPort.Start();
        Console.WriteLine("emulator R{0}: {1} job files, remote tcp {2}, jobs tcp {3}, monitor udp {4}", no, JobFiles().Count, 3000 + no * 10, 3000 + no * 10 + 1, 3000 + no * 10 + 2);

        var wall = DateTime.Now;
        while (!state.ExitRequested)
        {
            Thread.Sleep(20);
            var now = DateTime.Now;
            // The emulated clock stands while the host simulates a search (it adds the search time itself).
            if (s_Search == null) s_Ticks += (ulong)((now - wall).TotalMilliseconds * (s_HiSpeed ? 10 : 1));
            wall = now;
        }
        jobPort.Stop();
        WriteRamOut();
        remote.Stop();
        monitor.Stop();
        return 0;
    }

    /// <summary>
    /// The arm whose row of the program's master+robot.csv (beside the program, above this folder) has the machine data's
    /// axis lengths (jiku0-7); null when the lengths are not set or no row has them. Its joints for a pose are solved as the
    /// controller stand-in solves a written pose (ArmModel).
    /// </summary>
    static ArmModel Arm(int[] lengths)
    {
        var csv = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "master+robot.csv");
        if (lengths.All(l => l == 0) || !File.Exists(csv)) return null;
        foreach (var w in File.ReadAllLines(csv).Skip(1).Select(l => l.Split(',')).Where(w => w.Length >= 32))
        {
            double v = 0;
            if (Enumerable.Range(0, 8).All(i => double.TryParse(w[24 + i], System.Globalization.NumberStyles.Float, System.Globalization.CultureInfo.InvariantCulture, out v)
                                                && (int)Math.Round(v * 100) == lengths[i]))
                return ArmModel.FromCsv(csv, w[0]);
        }
        return null;
    }

    static void WriteRamOut()
    {
        if (s_RamOut == null) return;
        if (File.Exists(s_RamOut)) File.Delete(s_RamOut);
        ZipFile.CreateFromDirectory(s_Folder, s_RamOut);
    }

    /// <summary>The job files in the job folder now (jobs sent to the job port included): system type 1 in the header, as the program lists jobs.</summary>
    static List<string> JobFiles()
    {
        return Directory.GetFiles(s_Folder, "*.RBT", SearchOption.AllDirectories).Where(f => new FileInfo(f).Length >= 256 && File.ReadAllBytes(f)[0] == 1)
                        .OrderBy(f => f).ToList();
    }

    /// <summary>A played step: operation status (1 weld, 2 move, 3 wait, 4 search), emulated time, slot of the calc times (weld, wait, search, move), the pose the arm goes to (x, y, z mm, a, b, c deg).</summary>
    class Phase { public byte Status; public uint Ms; public int Slot, Step; public byte[] Search; public double[] Start, Target; }

    // Move commands whose types 1 (position) and 2 (point) carry the target: V at +5, the position's X,Y,Z at +10 or the point number at +7.
    static readonly HashSet<int> Moves = new HashSet<int> { 1, 2, 3, 4, 5, 8, 9, 10, 11, 12, 13, 82, 83, 84, 85, 88, 90, 91, 92, 93 };
    static readonly int[] FSpeeds = { 1000, 2000, 4000, 6000 };    // F1-F4 (speed codes 10001-10004), cm/min

    // SRCHSFT (46) fields by search type: V, BACK, RANGE, DOWN, DETECT, FEED, FMAX, CHK (1 byte), the direction's X
    // (Y, Z follow, 1/100; the shift SX, SY, SZ after them, 1/100 mm), the step's point X (Y, Z follow, 1/100 mm;
    // A, B, C after them); 0 = not in that type.
    static readonly Dictionary<int, int[]> SearchFields = new Dictionary<int, int[]>
    {
        { 1, new[] { 8, 10, 12, 0, 0, 0, 0, 0, 14, 35 } },
        { 2, new[] { 9, 11, 13, 0, 0, 0, 0, 0, 15, 36 } }, { 3, new[] { 9, 11, 13, 0, 0, 0, 0, 0, 15, 36 } },
        { 4, new[] { 9, 11, 13, 0, 0, 0, 0, 0, 15, 36 } }, { 5, new[] { 9, 11, 13, 0, 0, 0, 0, 0, 15, 36 } },
        { 6, new[] { 8, 13, 0, 11, 15, 17, 20, 22, 23, 44 } }, { 7, new[] { 8, 13, 0, 11, 15, 17, 20, 22, 23, 44 } },
        { 8, new[] { 7, 9, 11, 0, 0, 0, 0, 0, 15, 36 } },
        { 9, new[] { 8, 0, 0, 11, 16, 0, 14, 0, 18, 39 } }, { 11, new[] { 8, 0, 0, 11, 16, 0, 14, 0, 18, 39 } },
    };

    static double[] Xyz(byte[] b, int at) { return new[] { BitConverter.ToInt32(b, at) / 100.0, BitConverter.ToInt32(b, at + 4) / 100.0, BitConverter.ToInt32(b, at + 8) / 100.0 }; }
    /// <summary>A pose: X, Y, Z at at (4 bytes, 1/100 mm), A, B, C after them (2 bytes, 1/100 deg).</summary>
    static double[] Pose(byte[] b, int at) { return Xyz(b, at).Concat(new[] { BitConverter.ToInt16(b, at + 12) / 100.0, BitConverter.ToInt16(b, at + 14) / 100.0, BitConverter.ToInt16(b, at + 16) / 100.0 }).ToArray(); }
    static double Distance(double[] a, double[] b) { return Math.Sqrt((a[0] - b[0]) * (a[0] - b[0]) + (a[1] - b[1]) * (a[1] - b[1]) + (a[2] - b[2]) * (a[2] - b[2])); }

    /// <summary>
    /// The phases of a job file (256-byte header; commands of [previous size, size, command, type, 0, data] up to
    /// ENDJOB 57; point records [P, CNTL, SP, X, Y, Z ...] of the header's size from its start address + 256):
    /// a move its distance from the last target over its speed (V cm/min), welding between WELD (50) and WELDEND (51),
    /// WAITTIME (20) its 1/10 s, SRCHSFT (46) a search from its start. last: the last target reached.
    /// </summary>
    static List<Phase> ReadJob(byte[] b, ref double[] last)
    {
        var phases = new List<Phase>();
        var points = new Dictionary<int, double[]>();
        int size = b[70] + 2, addr = BitConverter.ToInt32(b, 60);
        for (int p = 256 + addr; p + size <= b.Length && p <= 256 + BitConverter.ToInt32(b, 64); p += size)
            points[BitConverter.ToInt16(b, p)] = Pose(b, p + 5);
        bool arc = false;
        for (int at = 256, step = 1; at + 16 <= b.Length && b[at + 1] >= 5 && b[at + 2] != 57; at += b[at + 1], step++)
        {
            int cmd = b[at + 2], type = b[at + 3], v = BitConverter.ToUInt16(b, at + 5);
            if (cmd == 50 || cmd == 51) arc = cmd == 50;
            else if (cmd == 20) phases.Add(new Phase { Status = 3, Slot = 1, Step = step, Ms = (uint)v * 100 });
            else if (cmd == 46 && SearchFields.ContainsKey(type)) phases.Add(Search(b, at, type, step, ref last));
            else if (Moves.Contains(cmd) && (type == 1 || type == 2))
            {
                double[] to;
                if (type == 1) to = Pose(b, at + 10);
                else if (!points.TryGetValue(BitConverter.ToInt16(b, at + 7), out to)) continue;
                double mmPerS = (v >= 10001 && v <= 10004 ? FSpeeds[v - 10001] : Math.Max(v, 1)) / 6.0;
                phases.Add(new Phase { Status = (byte)(arc ? 1 : 2), Slot = arc ? 0 : 3, Step = step, Ms = last == null ? 0 : (uint)Math.Round(Distance(last, to) / mmPerS * 1000), Target = to });
                last = to;
            }
        }
        return phases;
    }

    /// <summary>A search step: the route-search block the host reads (request, type, direction, V mm/s, back, range, down, detect, feed, fmax, chk).</summary>
    static Phase Search(byte[] b, int at, int type, int step, ref double[] last)
    {
        int[] f = SearchFields[type];
        var block = new byte[47];
        block[0] = 1;
        BitConverter.GetBytes((short)type).CopyTo(block, 1);
        for (int k = 0; k < 11; k++)
        {
            int value = k < 3 ? BitConverter.ToInt16(b, at + f[8] + 2 * k) : f[k - 3] == 0 ? 0 : k == 10 ? b[at + f[7]] : BitConverter.ToInt16(b, at + f[k - 3]);
            BitConverter.GetBytes(value).CopyTo(block, 3 + 4 * k);
        }
        last = Pose(b, at + f[9]);
        var start = SearchStart(last, Enumerable.Range(0, 3).Select(k => (double)BitConverter.ToInt16(b, at + f[8] + 2 * k)).ToArray(), Xyz(b, at + f[8] + 6), type,
                                f[1] == 0 ? 0 : BitConverter.ToInt16(b, at + f[1]), f[4] == 0 ? 0 : BitConverter.ToInt16(b, at + f[4]));
        return new Phase { Status = 4, Slot = 2, Step = step, Search = block, Start = start, Target = start };
    }

    /// <summary>
    /// The start of a search step, where the program's job editor moves to it: its point less its shift (SX, SY, SZ), the
    /// shift taken in the search frame (x the direction; y across it, horizontal, X for a vertical direction; z = x × y) with
    /// the back-off or the detect distance as the type counts them. Its orientation is the point's.
    /// </summary>
    static double[] SearchStart(double[] point, double[] dir, double[] shift, int type, double back, double detect)
    {
        double[] t = type == 1 ? new[] { shift[0] - back, shift[1], shift[2] }
                   : type == 2 || type == 8 ? new[] { shift[0], 0, 0 }
                   : type >= 3 && type <= 5 ? new[] { shift[0] - back, shift[1], shift[2] - back }
                   : type == 11 ? shift : new[] { shift[0], shift[1], shift[2] + detect };
        Func<double[], double[]> unit = v => { double n = Math.Sqrt(v[0] * v[0] + v[1] * v[1] + v[2] * v[2]); return v.Select(c => c / n).ToArray(); };
        var x = unit(dir);
        var y = x[0] == 0 && x[1] == 0 ? new double[] { 1, 0, 0 } : unit(new[] { x[1], -x[0], 0 });
        var z = unit(new[] { x[1] * y[2] - x[2] * y[1], x[2] * y[0] - x[0] * y[2], x[0] * y[1] - x[1] * y[0] });
        var start = (double[])point.Clone();
        for (int k = 0; k < 3; k++) start[k] -= x[k] * t[0] + y[k] * t[1] + z[k] * t[2];
        return start;
    }

    /// <summary>
    /// Runs a search step: the search output (general output 1, value 4) and the route-search request stand until
    /// the host's touch simulation answers in its "B" frame (complete or abort; 10 s at most). Its time for the
    /// instant calculation: the start to the point found over V.
    /// </summary>
    static void RunSearch(Phase p)
    {
        s_SearchAnswer = 0;
        lock (s_State.Sync) s_State.GeneralOut[0] |= 4;
        s_Search = p.Search;
        var until = DateTime.Now.AddSeconds(10);
        while (s_Playing && s_SearchAnswer == 0 && DateTime.Now < until) Thread.Sleep(20);
        s_Search = null;
        lock (s_State.Sync) s_State.GeneralOut[0] &= unchecked((byte)~4);
        int speed = BitConverter.ToInt32(p.Search, 15);
        if (s_SearchAnswer == 3 && speed > 0) s_Times[2] += (uint)Math.Round(Distance(p.Start, s_SearchFound) / speed * 1000);
    }

    /// <summary>Plays each job file's phases (emulated time), then stops.</summary>
    static void StartPlayback()
    {
        if (s_Playing) return;
        s_Playing = true;
        new Thread(() =>
        {
            var st = s_State;
            lock (st.Sync) { st.Moving = true; if (st.ModeCode != 5) st.ModeCode = 4; }   // plays in test run or playback
            s_Code = "BRIDAVEL01";
            double[] last = null;
            foreach (var file in JobFiles())
            {
                if (!s_Playing) break;
                var b = File.ReadAllBytes(file);
                lock (st.Sync) { st.Job = BitConverter.ToInt16(b, 8); st.Step = 1; }
                foreach (var p in ReadJob(b, ref last))
                {
                    if (!s_Playing) break;
                    s_OperationStatus = p.Status;
                    // The arm turns to the step's pose over its time (a search step: it stands at its start while the host
                    // searches); without the arm only J1 swings.
                    double[] from, to = null;
                    lock (st.Sync)
                    {
                        st.ArcOn = p.Status == 1; st.Step = p.Step;
                        from = (double[])st.Joints.Clone();
                        if (st.Model != null && p.Target != null) to = st.Model.Inverse(p.Target, from, st.Tool);
                        if (to != null && p.Search != null) st.Joints = to;
                    }
                    if (p.Search != null) { RunSearch(p); continue; }
                    ulong start = s_Ticks;
                    while (s_Playing && s_Ticks - start < p.Ms)
                    {
                        Thread.Sleep(20);
                        double f = Math.Min(1, (s_Ticks - start) / (double)p.Ms);
                        lock (st.Sync)
                            if (st.Model == null) st.Joints[0] = 20 * Math.Sin(s_Ticks / 1000.0);
                            else if (to != null) st.Joints = from.Select((q, k) => q + (to[k] - q) * f).ToArray();
                    }
                    if (to != null) lock (st.Sync) st.Joints = to;
                    s_Times[p.Slot] += p.Ms;
                }
            }
            lock (st.Sync) { st.Moving = false; st.ArcOn = false; }
            s_OperationStatus = 0;
            s_Code = "";
            s_Playing = false;
            if (s_CalcFlagHost == 2) s_CalcFlagOut = 2;
        }) { IsBackground = true }.Start();
    }

    /// <summary>The host's 59-byte "B" frame: I/O bits, speed, route result (37; point found 38-49), calc flag (56), RAM-out (57), pendant (58).</summary>
    static void BCommand(byte[] b)
    {
        if (b.Length != 59 || b[0] != (byte)'B') return;
        lock (s_State.Sync)
            for (int i = 0; i < 15; i++)
                s_State.GeneralIn[i] = (byte)((s_State.GeneralIn[i] & ~b[20 + i]) | (b[5 + i] & b[20 + i]));
        s_HiSpeed = BitConverter.ToInt16(b, 35) != 0;

        byte calc = b[56];
        if (calc == 1 && s_CalcFlagHost != 1) { Array.Clear(s_Times, 0, 4); s_CalcFlagOut = 0; StartPlayback(); }
        if (calc == 2 && !s_Playing) s_CalcFlagOut = 2;
        if (calc == 0 || calc == 3) { s_CalcFlagOut = 0; if (calc == 3) Array.Clear(s_Times, 0, 4); }
        s_CalcFlagHost = calc;

        if (b[37] == 3 || b[37] == 4)
        {
            for (int k = 0; k < 3; k++) s_SearchFound[k] = BitConverter.ToInt32(b, 38 + 4 * k) / 100.0;
            s_SearchAnswer = b[37];
        }

        if (b[57] == 1 || b[57] == 2)
        {
            if (s_RamOutResponse == 0) { s_RamOutResponse = 1; WriteRamOut(); s_RamOutResponse = 2; }
        }
        else s_RamOutResponse = 0;
    }

    /// <summary>Emulator fields of the "A" frame, at the converted offsets + 4.</summary>
    static void Extras(byte[] a)
    {
        const int raw = 4;
        a[0x90 + raw] = s_OperationStatus;
        BitConverter.GetBytes((short)0).CopyTo(a, 0xB3 + raw);
        var code = Encoding.ASCII.GetBytes(s_Code.PadRight(21, '\0').Substring(0, 21));
        code.CopyTo(a, 0xF0 + raw);
        BitConverter.GetBytes(s_Ticks).CopyTo(a, 0x12D + raw);
        (s_Search ?? new byte[47]).CopyTo(a, 0x135 + raw);
        int k = 0x135 + 47 + raw;      // after the route-search block
        a[k++] = s_CalcFlagOut;
        foreach (var t in s_Times) { BitConverter.GetBytes(t).CopyTo(a, k); k += 4; }
        a[k] = s_RamOutResponse;
    }
}
