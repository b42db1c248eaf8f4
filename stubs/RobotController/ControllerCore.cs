// Stand-in for a welding robot controller's host links, as Bridavel's CCommRemote and
// CCommPosition talk to them: the remote port (TCP; status bytes "05 code 0D", 262-byte frames with
// checksum) and the monitor stream (UDP datagrams or a serial line, 142-byte frames; 378-byte "A"
// frames for the emulator). It keeps one robot's state (joints, external axes, positioner, job,
// step, tool, mode, I/O) and answers from it. No real controller can be had here.
// Shared by stubs/RobotController (the controller) and stubs/C4RobotEmulator (the emulator program).
using System;
using System.IO;
using System.Net;
using System.Net.Sockets;
using System.Text;
using System.Threading;

namespace StandIns
{
    /// <summary>One robot's state, as the controller reports it.</summary>
    public class RobotState
    {
        public readonly object Sync = new object();
        public double[] Joints = new double[6];          // degrees
        public double[] Ext = new double[3];             // robot external axes (mm / deg)
        public double[] Positioner = new double[6];
        public double[] LimitMin = new double[15];       // 9 robot axes then 6 positioner axes
        public double[] LimitMax = new double[15];
        public double[] SelfCheck = new double[6];
        /// <summary>Machine constants 351-380 as a controller holds them (1/100), when given; else from LimitMin/Max.</summary>
        public int[] RawLimits;
        public int[] Tool = new int[7];                  // no, x,y,z (1/100000 m), a,b,c (1/100 deg)
        public int Job = 1, Step = 1, ToolNo = 1;
        // Operating mode as the controller codes it, in the mode reply and the monitor frame alike:
        // 3 teach, 5 test run, 4 playback (welding), 2 home (the program's OperationModeEnum); 1 stopped.
        public int ModeCode = 3;
        public bool Moving, ArcOn;
        public byte[] GeneralIn = new byte[15], GeneralOut = new byte[15];
        public byte[] SpecialIn = new byte[20], SpecialOut = new byte[20];
        /// <summary>Last pose written by the host (register frame): sp, x,y,z [mm], a,b,c [deg], ext 1-3, positioner 1-6.</summary>
        public double[] WrittenPose;
        public int WrittenSp;
        /// <summary>The arm's geometry, when given: a written pose then moves the joints there.</summary>
        public ArmModel Model;
        public int LastModeCommand = -1;                 // 0..7 as SendMode numbers them
        public volatile bool ExitRequested;
        public Action<string> Log = s => Console.WriteLine(s);
    }

    /// <summary>CCommRemote's side: the remote command port.</summary>
    public class RemotePort
    {
        const byte ENQ = 5, ACK = 6, CR = 13, STX = 2, ETB = 0x17, END = 0x5A;
        const int FrameSize = 262;
        readonly RobotState m_State;
        readonly TcpListener m_Listener;
        static readonly string ModeCommands = "onlkjmqp"; // SendMode 0..7

        /// <summary>Called for a mode command after it is answered (emulator: 'p' ends the run).</summary>
        public Action<int> OnMode;

        public RemotePort(RobotState state, IPAddress ip, int port)
        {
            m_State = state;
            m_Listener = new TcpListener(ip, port);
        }

        public void Start()
        {
            m_Listener.Start();
            new Thread(AcceptLoop) { IsBackground = true, Name = "remote" }.Start();
        }

        public void Stop() { try { m_Listener.Stop(); } catch { } }

        void AcceptLoop()
        {
            while (!m_State.ExitRequested)
            {
                TcpClient c;
                try { c = m_Listener.AcceptTcpClient(); } catch { return; }
                // CCommRemote probes with a connect that it closes, then connects for real.
                new Thread(() => Serve(c)) { IsBackground = true, Name = "remote-client" }.Start();
            }
        }

        void Serve(TcpClient client)
        {
            using (client)
            using (var ns = client.GetStream())
            {
                try
                {
                    while (!m_State.ExitRequested)
                    {
                        byte cmd = ReadCommand(ns);
                        Handle(ns, cmd);
                    }
                }
                catch (IOException) { }
                catch (ObjectDisposedException) { }
                catch (Exception ex) { m_State.Log("remote link ended: " + ex.Message); }
            }
        }

        static void ReadExact(Stream s, byte[] buf, int count)
        {
            int got = 0;
            while (got < count)
            {
                int n = s.Read(buf, got, count - got);
                if (n <= 0) throw new IOException("closed");
                got += n;
            }
        }

        /// <summary>Reads one "05 code 0D" host command and returns the code.</summary>
        static byte ReadCommand(Stream s)
        {
            var b = new byte[1];
            while (true)
            {
                ReadExact(s, b, 1);
                if (b[0] != ENQ) continue;
                var rest = new byte[2];
                ReadExact(s, rest, 2);
                if (rest[1] == CR) return rest[0];
            }
        }

        static void Status(Stream s, byte code) { s.Write(new byte[] { ENQ, code, CR }, 0, 3); }

        static byte[] ReadFrame(Stream s)
        {
            var f = new byte[FrameSize];
            ReadExact(s, f, FrameSize);
            return f;
        }

        /// <summary>Waits for the host's ACK command; false when it sent something else (e.g. Q).</summary>
        static bool HostAck(Stream s) { return ReadCommand(s) == ACK; }

        /// <summary>Builds a 262-byte frame: STX, system bytes at 3-4, payload, sum of 1..258 at 259-260, ETB.</summary>
        public static byte[] Frame(Action<byte[]> fill)
        {
            var f = new byte[FrameSize];
            f[0] = STX;
            f[3] = 0x31; f[4] = 0x30;
            fill?.Invoke(f);
            int sum = 0;
            for (int i = 1; i <= 258; i++) sum += f[i];
            f[259] = (byte)sum; f[260] = (byte)(sum >> 8);
            f[261] = ETB;
            return f;
        }

        /// <summary>True when the frame's STX, ETB and checksum are right.</summary>
        public static bool FrameValid(byte[] f)
        {
            if (f.Length != FrameSize || f[0] != STX || f[261] != ETB) return false;
            int sum = 0;
            for (int i = 1; i <= 258; i++) sum += f[i];
            return f[259] == (byte)sum && f[260] == (byte)(sum >> 8);
        }

        static void PutInt(byte[] f, int index, int v) { BitConverter.GetBytes(v).CopyTo(f, index); }

        /// <summary>The read cycle: ACK, request frame, ACK, host ACK, control frame, host ACK, data frame, host ACK, END.</summary>
        void ReadCycle(Stream s, Func<byte[], byte[]> answer)
        {
            Status(s, ACK);
            var req = ReadFrame(s);
            if (!FrameValid(req)) { m_State.Log("request frame rejected (checksum)"); return; }
            Status(s, ACK);
            if (!HostAck(s)) return;
            var data = answer(req);
            var ctrl = Frame(null);
            s.Write(ctrl, 0, ctrl.Length);
            if (!HostAck(s)) return;
            s.Write(data, 0, data.Length);
            if (!HostAck(s)) return;
            Status(s, END);
        }

        void Handle(Stream s, byte cmd)
        {
            var st = m_State;
            switch ((char)cmd)
            {
                case 'M': // machine data: 351-380 soft limits, 411-416 self check
                    ReadCycle(s, req =>
                    {
                        int start = req[77] | (req[78] << 8);
                        return Frame(f =>
                        {
                            lock (st.Sync)
                            {
                                if (start == 351)
                                    for (int i = 0; i < 30; i++)
                                        PutInt(f, 3 + i * 4, st.RawLimits != null ? st.RawLimits[i]
                                                              : RawLimit(i % 2 == 0 ? st.LimitMin[i / 2] : st.LimitMax[i / 2], i / 2 < 6 ? (i % 2 == 0 ? 0.01 : -0.01) : 0));
                                else
                                    for (int i = 0; i < 6; i++) PutInt(f, 3 + i * 4, (int)Math.Round(st.SelfCheck[i] * 100000));
                            }
                        });
                    });
                    break;
                case 't': // monitor: 2 external axes, 4 joints, 0x4A tool
                    ReadCycle(s, req =>
                    {
                        int no = req[77] | (req[78] << 8);
                        return Frame(f =>
                        {
                            lock (st.Sync)
                            {
                                if (no == 2)
                                {
                                    for (int i = 0; i < 3; i++) PutInt(f, 32 + i * 4, (int)Math.Round(st.Ext[i] * 100));
                                    for (int i = 0; i < 6; i++) PutInt(f, 44 + i * 4, (int)Math.Round(st.Positioner[i] * 100));
                                }
                                else if (no == 4)
                                    for (int i = 0; i < 6; i++) PutInt(f, 7 + i * 4, (int)Math.Round(st.Joints[i] * 100));
                                else if (no == 0x4A)
                                {
                                    f[5] = (byte)st.Tool[0];
                                    for (int i = 1; i < 7; i++) PutInt(f, 6 + (i - 1) * 4, st.Tool[i]);
                                }
                            }
                        });
                    });
                    break;
                case 'r': // mode query
                    Status(s, ACK);
                    if (!HostAck(s)) break;
                    var mf = Frame(f => { lock (st.Sync) { f[5] = (byte)st.ModeCode; } });
                    s.Write(mf, 0, mf.Length);
                    if (!HostAck(s)) break;
                    Status(s, END);
                    break;
                case 'E': // current job
                case 'F': // current step
                    Status(s, ACK);
                    var vf = ReadFrame(s);
                    if (!FrameValid(vf)) { m_State.Log("job/step frame rejected (checksum)"); break; }
                    Status(s, ACK);
                    if (!HostAck(s)) break;
                    lock (st.Sync)
                    {
                        int v = vf[5] | (vf[6] << 8);
                        if (cmd == 'E') st.Job = v; else st.Step = v;
                    }
                    st.Log(cmd == 'E' ? "job " + st.Job : "step " + st.Step);
                    Status(s, END);
                    break;
                case 'L': // pose write to register 254 (world frame)
                    Status(s, ACK);
                    var rc = ReadFrame(s);
                    if (!FrameValid(rc)) { m_State.Log("register frame rejected (checksum)"); break; }
                    Status(s, ACK);
                    var rd = ReadFrame(s);
                    if (!FrameValid(rd)) { m_State.Log("pose frame rejected (checksum)"); break; }
                    Status(s, ACK);
                    if (ReadCommand(s) != END) break;
                    TakePose(rd);
                    Status(s, END);
                    break;
                case 'Q':
                    Status(s, END);
                    break;
                default:
                    int mode = ModeCommands.IndexOf((char)cmd);
                    if (mode < 0) break; // file transfer and other commands are not served
                    Status(s, ACK);
                    if (!HostAck(s)) break;
                    lock (st.Sync)
                    {
                        st.LastModeCommand = mode;
                        switch (mode)
                        {
                            // mode keys 2-5 as the pendant panel numbers them (frmPannel)
                            case 1: case 2: st.ModeCode = 3; break;   // servo on / teach
                            case 3: st.ModeCode = 5; break;           // test run
                            case 4: st.ModeCode = 4; break;           // playback (welding)
                            case 5: st.ModeCode = 2; break;           // home
                            case 0: st.ModeCode = 1; break;           // emergency stop
                        }
                    }
                    st.Log("mode " + mode);
                    Status(s, END);
                    OnMode?.Invoke(mode);
                    break;
            }
        }

        /// <summary>
        /// The raw value (1/100) that the host turns back into this limit: it takes raw/100 as a
        /// Single and, for robot axes 1-6, adds the narrowing in Double before storing a Single again.
        /// </summary>
        public static int RawLimit(double limit, double narrow)
        {
            int guess = (int)Math.Round((limit - narrow) * 100);
            for (int d = 0; d <= 3; d++)
                foreach (int v in new[] { guess - d, guess + d })
                {
                    float stored = (float)(v / 100.0);
                    if (narrow != 0) stored = (float)(stored + narrow);
                    if (stored == (float)limit) return v;
                }
            return guess;
        }

        /// <summary>sp at 5; x,y,z 4 bytes (1/100000 m); a,b,c 2 bytes (1/100 deg); ext 1-3 and positioner 1-6 4 bytes (1/100).</summary>
        void TakePose(byte[] f)
        {
            var p = new double[15];
            int j = 6;
            for (int i = 0; i < 9; i++)
            {
                int v = (i >= 3 && i <= 5) ? BitConverter.ToInt16(f, j) : BitConverter.ToInt32(f, j);
                j += (i >= 3 && i <= 5) ? 2 : 4;
                p[i] = i < 3 ? v / 100.0 : v / 100.0; // x,y,z in mm (1/100000 m = 1/100 mm)
            }
            for (int i = 0; i < 6; i++) { p[9 + i] = BitConverter.ToInt32(f, j) / 100.0; j += 4; }
            string moved = "";
            lock (m_State.Sync)
            {
                m_State.WrittenSp = f[5];
                m_State.WrittenPose = p;
                for (int i = 0; i < 3; i++) m_State.Ext[i] = p[6 + i];
                for (int i = 0; i < 6; i++) m_State.Positioner[i] = p[9 + i];
                // The arm goes to the written pose: joints from the pose by the arm's kinematics.
                if (m_State.Model != null)
                {
                    double[] q = m_State.Model.Inverse(p, m_State.Joints, m_State.Tool);
                    // The arm is there at once: "moving" is not reported (the program would follow the stream
                    // instead of its own jog while the robot moves).
                    if (q != null) { m_State.Joints = q; moved = " -> joints " + string.Join(" ", Array.ConvertAll(q, v => v.ToString("0.00"))); }
                    else moved = " -> out of reach";
                }
            }
            m_State.Log(string.Format("pose written: X {0:0.00} Y {1:0.00} Z {2:0.00} A {3:0.00} B {4:0.00} C {5:0.00} sp {6}", p[0], p[1], p[2], p[3], p[4], p[5], f[5]) + moved);
        }
    }

    /// <summary>
    /// A six-axis arm as the robot's own data describes it (a row of Bridavel's master+robot.csv: type code,
    /// jiku0-11 in mm, J1-J6 limits) with the controller's tool. Frames as the program reads them: joint axes at 0
    /// J1 +Z, J2 +Y, J3 -Y, J4 +X, J5 +Y, J6 +X; jiku 0 J2 height, 1 J2 forward offset, 2 lower arm, 3 J3-forearm
    /// offset, 4 forearm, 5 wrist to flange, 6 side offset (types 21/22), 7 wrist offset (type 13); parallel link
    /// (12, 22, 32): J3 from the horizontal. Poses: x, y, z [mm], a, b, c [deg] (the program's Euler angles).
    /// The joints for a pose are found by Newton steps from the present joints (the nearest solution).
    /// </summary>
    public class ArmModel
    {
        const double RAD = Math.PI / 180;
        public double[] Jiku = new double[12];   // metres
        public double[] Min = new double[6], Max = new double[6];
        public bool AbsoluteJ3;
        public double Side, WristOffset;

        /// <summary>The row named name (or the first one) of a master+robot.csv.</summary>
        public static ArmModel FromCsv(string file, string name)
        {
            foreach (var line in File.ReadAllLines(file))
            {
                var w = line.Split(',');
                int type;
                if (w.Length < 36 || !int.TryParse(w[1], out type) || (name != null && w[0] != name)) continue;
                var m = new ArmModel { AbsoluteJ3 = type == 12 || type == 22 || type == 32 };
                for (int i = 0; i < 6; i++) { m.Min[i] = double.Parse(w[12 + 2 * i], System.Globalization.CultureInfo.InvariantCulture); m.Max[i] = double.Parse(w[13 + 2 * i], System.Globalization.CultureInfo.InvariantCulture); }
                for (int i = 0; i < 11; i++) m.Jiku[i] = double.Parse(w[24 + i], System.Globalization.CultureInfo.InvariantCulture) / 1000;
                if (type == 21 || type == 22) m.Side = m.Jiku[6];
                if (type == 13) m.WristOffset = m.Jiku[7];
                return m;
            }
            throw new ArgumentException("no robot " + name + " in " + file);
        }

        /// <summary>Tool pose (4x4, metres) of the joints q [deg] with the tool (no, x,y,z 1/100000 m, a,b,c 1/100 deg).</summary>
        public double[,] Forward(double[] q, int[] tool)
        {
            double j3 = AbsoluteJ3 ? q[2] + q[1] : q[2];
            var m = Rot(2, q[0]);
            m = Mul(m, Trans(Jiku[1], Side, Jiku[0])); m = Mul(m, Rot(1, q[1]));
            m = Mul(m, Trans(0, 0, Jiku[2])); m = Mul(m, Rot(1, -j3));
            m = Mul(m, Trans(Jiku[4], 0, Jiku[3])); m = Mul(m, Rot(0, q[3])); m = Mul(m, Rot(1, q[4]));
            m = Mul(m, Trans(0, 0, -WristOffset)); m = Mul(m, Rot(0, q[5])); m = Mul(m, Trans(Jiku[5], 0, 0));
            m = Mul(m, Euler(0, 0, 0));
            var t = Mul(Mul(Rot(0, tool[4] / 100.0), Rot(1, tool[5] / 100.0)), Rot(2, tool[6] / 100.0));
            t[0, 3] = tool[1] / 100000.0; t[1, 3] = tool[2] / 100000.0; t[2, 3] = tool[3] / 100000.0;
            return Mul(m, t);
        }

        /// <summary>Joints [deg] reaching the pose p (x,y,z mm, a,b,c deg) from q0, within the limits; null if none.</summary>
        public double[] Inverse(double[] p, double[] q0, int[] tool)
        {
            var target = Euler(p[3], p[4], p[5]);
            target[0, 3] = p[0] / 1000; target[1, 3] = p[1] / 1000; target[2, 3] = p[2] / 1000;
            var q = (double[])q0.Clone();
            for (int it = 0; it < 200; it++)
            {
                var e = Error(target, Forward(q, tool));
                double n = 0; foreach (var v in e) n += v * v;
                // within 1e-6 (m, rad): a pose given in 1/100 mm and deg is met only so near while the wrist is straight (J5 0)
                if (n < 1e-12)
                {
                    for (int k = 0; k < 6; k++) if (Min[k] < Max[k] && (q[k] < Min[k] - 1e-6 || q[k] > Max[k] + 1e-6)) return null;
                    return q;
                }
                // Jacobian by differences (1e-6 deg), then a damped least-squares step.
                var jac = new double[6, 6];
                for (int k = 0; k < 6; k++)
                {
                    var dq = (double[])q.Clone(); dq[k] += 1e-6;
                    var ek = Error(target, Forward(dq, tool));
                    for (int r = 0; r < 6; r++) jac[r, k] = (e[r] - ek[r]) / 1e-6;
                }
                var a = new double[6, 7];
                for (int r = 0; r < 6; r++)
                {
                    for (int c = 0; c < 6; c++) { double sum = 0; for (int k = 0; k < 6; k++) sum += jac[k, r] * jac[k, c]; a[r, c] = sum + (r == c ? 1e-9 : 0); }
                    double b = 0; for (int k = 0; k < 6; k++) b += jac[k, r] * e[k]; a[r, 6] = b;
                }
                var step = Solve(a);
                double big = 0; foreach (var v in step) big = Math.Max(big, Math.Abs(v));
                double scale = big > 10 ? 10 / big : 1;     // at most 10 deg a step
                for (int k = 0; k < 6; k++) q[k] += step[k] * scale;
            }
            return null;
        }

        /// <summary>Position error [m] and orientation error (rotation vector, rad) of m against the target.</summary>
        static double[] Error(double[,] target, double[,] m)
        {
            var e = new double[6];
            for (int i = 0; i < 3; i++) e[i] = target[i, 3] - m[i, 3];
            for (int i = 0; i < 3; i++)
            {
                int j = (i + 1) % 3, k = (i + 2) % 3;
                for (int c = 0; c < 3; c++) e[3 + i] += 0.5 * (m[j, c] * target[k, c] - m[k, c] * target[j, c]);
            }
            return e;
        }

        static double[] Solve(double[,] a)
        {
            int n = 6;
            for (int c = 0; c < n; c++)
            {
                int piv = c;
                for (int r = c + 1; r < n; r++) if (Math.Abs(a[r, c]) > Math.Abs(a[piv, c])) piv = r;
                for (int k = 0; k <= n; k++) { var t = a[c, k]; a[c, k] = a[piv, k]; a[piv, k] = t; }
                for (int r = 0; r < n; r++)
                {
                    if (r == c || a[c, c] == 0) continue;
                    double f = a[r, c] / a[c, c];
                    for (int k = c; k <= n; k++) a[r, k] -= f * a[c, k];
                }
            }
            var x = new double[n];
            for (int r = 0; r < n; r++) x[r] = a[r, r] == 0 ? 0 : a[r, n] / a[r, r];
            return x;
        }

        /// <summary>The program's Euler angles (deg) as a rotation: approach = column 2, n = column 0.</summary>
        public static double[,] Euler(double h, double p, double r)
        {
            double ch = Math.Cos(h * RAD), sh = Math.Sin(h * RAD), cp = Math.Cos(p * RAD), sp = Math.Sin(p * RAD), cr = Math.Cos(r * RAD), sr = Math.Sin(r * RAD);
            var m = Ident();
            m[0, 0] = ch * sp * cr + sh * sr; m[1, 0] = sh * sp * cr - ch * sr; m[2, 0] = -cp * cr;
            m[0, 1] = ch * sp * sr - sh * cr; m[1, 1] = sh * sp * sr + ch * cr; m[2, 1] = -cp * sr;
            m[0, 2] = ch * cp; m[1, 2] = sh * cp; m[2, 2] = sp;
            return m;
        }

        static double[,] Ident() { var m = new double[4, 4]; for (int i = 0; i < 4; i++) m[i, i] = 1; return m; }
        static double[,] Trans(double x, double y, double z) { var m = Ident(); m[0, 3] = x; m[1, 3] = y; m[2, 3] = z; return m; }
        /// <summary>Rotation about axis 0 (X), 1 (Y) or 2 (Z) by deg.</summary>
        static double[,] Rot(int axis, double deg)
        {
            var m = Ident();
            double c = Math.Cos(deg * RAD), s = Math.Sin(deg * RAD);
            int i = (axis + 1) % 3, j = (axis + 2) % 3;
            m[i, i] = c; m[i, j] = -s; m[j, i] = s; m[j, j] = c;
            return m;
        }
        static double[,] Mul(double[,] p, double[,] q)
        {
            var m = new double[4, 4];
            for (int i = 0; i < 4; i++) for (int j = 0; j < 4; j++) { double s = 0; for (int k = 0; k < 4; k++) s += p[i, k] * q[k, j]; m[i, j] = s; }
            return m;
        }
    }

    /// <summary>CCommPosition's side: the monitor stream, over UDP or a serial line.</summary>
    public class MonitorStream
    {
        public const int PositionSize = 142, ACommandSize = 378, TumonSize = 651;
        readonly RobotState m_State;

        public MonitorStream(RobotState state) { m_State = state; }

        /// <summary>The 142-byte frame. scale: 10000 over UDP, 100 over serial (robot axes 1-6).</summary>
        public byte[] PositionFrame(double scale)
        {
            var f = new byte[PositionSize];
            var st = m_State;
            lock (st.Sync)
            {
                f[0] = 2;
                for (int i = 0; i < 6; i++) BitConverter.GetBytes((int)Math.Round(st.Joints[i] * scale)).CopyTo(f, 1 + i * 4);
                for (int i = 0; i < 3; i++) BitConverter.GetBytes((int)Math.Round(st.Ext[i] * 100)).CopyTo(f, 25 + i * 4);
                for (int i = 0; i < 6; i++) BitConverter.GetBytes((int)Math.Round(st.Positioner[i] * 100)).CopyTo(f, 37 + i * 4);
                BitConverter.GetBytes((short)st.Job).CopyTo(f, 61);
                BitConverter.GetBytes((short)st.Step).CopyTo(f, 63);
                f[65] = (byte)st.ToolNo;
                f[67] = (byte)st.ModeCode;
                f[68] = (byte)(st.Moving ? 1 : 0);
                f[70] = (byte)(st.ArcOn ? 1 : 0);
                st.GeneralIn.CopyTo(f, 71);
                st.GeneralOut.CopyTo(f, 86);
                st.SpecialIn.CopyTo(f, 101);
                st.SpecialOut.CopyTo(f, 121);
                f[141] = 0x17;
            }
            return f;
        }

        /// <summary>The emulator's 378-byte "A" frame: the 142-byte frame's fields at +4, extras at their offsets +4.</summary>
        public byte[] ACommandFrame(Action<byte[]> extras)
        {
            var p = PositionFrame(10000);
            var a = new byte[ACommandSize];
            a[0] = (byte)'A';
            BitConverter.GetBytes(ACommandSize - 5).CopyTo(a, 1);
            Array.Copy(p, 1, a, 5, PositionSize - 2);
            extras?.Invoke(a);
            return a;
        }

        /// <summary>Applies a 32-byte I/O frame (STX, 15 values, 15 masks, ETB) to the general inputs.</summary>
        public void ApplyIoFrame(byte[] f)
        {
            if (f.Length != 32 || f[0] != 2 || f[31] != 0x17) return;
            lock (m_State.Sync)
                for (int i = 0; i < 15; i++)
                    m_State.GeneralIn[i] = (byte)((m_State.GeneralIn[i] & ~f[16 + i]) | (f[1 + i] & f[16 + i]));
        }
    }

    /// <summary>UDP server of the monitor stream: "BRIDAVEL,START,Simulation,port" starts, "BRIDAVEL,End" stops.</summary>
    public class UdpMonitor
    {
        readonly RobotState m_State;
        readonly MonitorStream m_Stream;
        readonly UdpClient m_Udp;
        IPEndPoint m_Target;
        volatile bool m_Sending;
        public Func<byte[]> MakeFrame;
        public Action<byte[]> OnFrame;   // frames from the host other than the text commands
        public Action OnEnd;
        public int IntervalMs = 50;

        public UdpMonitor(RobotState state, MonitorStream stream, IPAddress ip, int port)
        {
            m_State = state; m_Stream = stream;
            m_Udp = new UdpClient(new IPEndPoint(ip, port));
            MakeFrame = () => m_Stream.PositionFrame(10000);
        }

        public void Start()
        {
            new Thread(ReceiveLoop) { IsBackground = true, Name = "udp-recv" }.Start();
            new Thread(SendLoop) { IsBackground = true, Name = "udp-send" }.Start();
        }

        public void Stop() { m_Sending = false; try { m_Udp.Close(); } catch { } }

        void ReceiveLoop()
        {
            while (!m_State.ExitRequested)
            {
                IPEndPoint from = null;
                byte[] d;
                try { d = m_Udp.Receive(ref from); } catch { return; }
                string text = Encoding.ASCII.GetString(d);
                if (text.StartsWith("BRIDAVEL,START,"))
                {
                    var parts = text.Split(',');
                    int port;
                    if (parts.Length >= 4 && int.TryParse(parts[3], out port))
                    {
                        m_Target = new IPEndPoint(from.Address, port);
                        m_Sending = true;
                        m_State.Log("stream to " + m_Target + " (" + parts[2] + ")");
                    }
                }
                else if (text.StartsWith("BRIDAVEL,End"))
                {
                    m_Sending = false;
                    m_State.Log("stream stopped");
                    OnEnd?.Invoke();
                }
                else if (d.Length == 32) m_Stream.ApplyIoFrame(d);
                else OnFrame?.Invoke(d);
            }
        }

        void SendLoop()
        {
            while (!m_State.ExitRequested)
            {
                Thread.Sleep(IntervalMs);
                if (!m_Sending || m_Target == null) continue;
                try { var f = MakeFrame(); m_Udp.Send(f, f.Length, m_Target); } catch { }
            }
        }
    }

    /// <summary>Serial (RS-232C) side of the monitor stream: "05 74 0D" starts, "05 71 0D" stops (answered with 3 bytes).</summary>
    public class SerialMonitor
    {
        readonly RobotState m_State;
        readonly MonitorStream m_Stream;
        readonly FileStream m_Port;
        volatile bool m_Sending;

        public SerialMonitor(RobotState state, MonitorStream stream, string device)
        {
            m_State = state; m_Stream = stream;
            m_Port = new FileStream(device, FileMode.Open, FileAccess.ReadWrite, FileShare.ReadWrite, 1, false);
        }

        public void Start()
        {
            new Thread(ReceiveLoop) { IsBackground = true, Name = "serial-recv" }.Start();
            new Thread(SendLoop) { IsBackground = true, Name = "serial-send" }.Start();
        }

        void ReceiveLoop()
        {
            var b = new byte[1];
            var window = new byte[3];
            var io = new System.Collections.Generic.List<byte>();
            while (!m_State.ExitRequested)
            {
                int n;
                try { n = m_Port.Read(b, 0, 1); } catch { return; }
                if (n <= 0) { Thread.Sleep(10); continue; }
                window[0] = window[1]; window[1] = window[2]; window[2] = b[0];
                if (window[0] == 5 && window[2] == 13 && window[1] == (byte)'t') { m_Sending = true; m_State.Log("serial stream started"); io.Clear(); continue; }
                if (window[0] == 5 && window[2] == 13 && window[1] == (byte)'q')
                {
                    m_Sending = false;
                    lock (m_Port) { m_Port.Write(new byte[] { 5, 0x5A, 13 }, 0, 3); m_Port.Flush(); }
                    m_State.Log("serial stream stopped");
                    io.Clear();
                    continue;
                }
                // 32-byte I/O frames
                if (io.Count == 0 && b[0] != 2) continue;
                io.Add(b[0]);
                if (io.Count == 32) { m_Stream.ApplyIoFrame(io.ToArray()); io.Clear(); }
            }
        }

        void SendLoop()
        {
            while (!m_State.ExitRequested)
            {
                Thread.Sleep(100);
                if (!m_Sending) continue;
                var f = m_Stream.PositionFrame(100);
                try { lock (m_Port) { m_Port.Write(f, 0, f.Length); m_Port.Flush(); } } catch { return; }
            }
        }
    }
}
