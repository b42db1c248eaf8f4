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
//       "start" (mode key 6) plays each job file as move, weld and wait phases; packs the job
//       folder into the .ramout on a RAM-out request and before it exits; exits when the host stops
//       it (mode key 7) and ends the stream ("BRIDAVEL,End").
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
        // A controller backup always holds its machine and environment data.
        foreach (var f in MachineFiles)
        {
            var target = Path.Combine(folder, f);
            if (File.Exists(target)) continue;
            Directory.CreateDirectory(Path.GetDirectoryName(target));
            var data = new byte[256 + 2000 * 4];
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
            s_Ticks += (ulong)((now - wall).TotalMilliseconds * (s_HiSpeed ? 10 : 1));
            wall = now;
        }
        jobPort.Stop();
        WriteRamOut();
        remote.Stop();
        monitor.Stop();
        return 0;
    }

    static void WriteRamOut()
    {
        if (s_RamOut == null) return;
        if (File.Exists(s_RamOut)) File.Delete(s_RamOut);
        ZipFile.CreateFromDirectory(s_Folder, s_RamOut);
    }

    /// <summary>The job files in the job folder now (jobs sent to the job port included), machine data left out.</summary>
    static List<string> JobFiles()
    {
        return Directory.GetFiles(s_Folder, "*.RBT", SearchOption.AllDirectories).Select(f => f.Substring(s_Folder.Length + 1))
                        .Where(n => !MachineFiles.Contains(n.Replace('\\', '/'))).OrderBy(n => n).ToList();
    }

    /// <summary>Plays each job file: move 2 s, weld 3 s, wait 1 s (emulated time), then stops.</summary>
    static void StartPlayback()
    {
        if (s_Playing) return;
        s_Playing = true;
        new Thread(() =>
        {
            var st = s_State;
            lock (st.Sync) { st.Moving = true; if (st.ModeCode != 5) st.ModeCode = 4; }   // plays in test run or playback
            s_Code = "BRIDAVEL01";
            var phases = new[] { (status: (byte)2, ms: 2000u, slot: 3), (status: (byte)1, ms: 3000u, slot: 0), (status: (byte)3, ms: 1000u, slot: 1) };
            int jobs = Math.Max(1, JobFiles().Count);
            for (int j = 0; j < jobs && s_Playing; j++)
            {
                lock (st.Sync) { st.Job = j + 1; st.Step = 1; }
                foreach (var p in phases)
                {
                    s_OperationStatus = p.status;
                    lock (st.Sync) st.ArcOn = p.status == 1;
                    ulong start = s_Ticks;
                    while (s_Playing && s_Ticks - start < p.ms)
                    {
                        Thread.Sleep(20);
                        lock (st.Sync) { st.Joints[0] = 20 * Math.Sin(s_Ticks / 1000.0); st.Step++; }
                    }
                    s_Times[p.slot] += p.ms;
                }
            }
            lock (st.Sync) { st.Moving = false; st.ArcOn = false; }
            s_OperationStatus = 0;
            s_Code = "";
            s_Playing = false;
            if (s_CalcFlagHost == 2) s_CalcFlagOut = 2;
        }) { IsBackground = true }.Start();
    }

    /// <summary>The host's 59-byte "B" frame: I/O bits, speed, route result, calc flag (56), RAM-out (57), pendant (58).</summary>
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
        int k = 0x135 + 47 + raw;      // after the route-search block
        a[k++] = s_CalcFlagOut;
        foreach (var t in s_Times) { BitConverter.GetBytes(t).CopyTo(a, k); k += 4; }
        a[k] = s_RamOutResponse;
    }
}
