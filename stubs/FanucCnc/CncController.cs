// Stand-in for a FANUC CNC, the peer of the Focas1 stand-in (stubs/Focas1) that 002's FocasEx calls. No CNC can
// be had here: this one keeps an operation history (MDI key operations, signal changes and alarms, each stamped
// beforehand with a date record when the day changed and a time record when the second changed; the oldest
// records drop out past Capacity, so record numbers shift), and samples the load of its axes while it runs a
// machining cycle (standing by before the cycle, ended after it).
// Start: mono FanucCnc.exe [port=8193]; a line adds a key operation, "c" runs a 5 s cycle, "q" ends.
using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Net;
using System.Net.Sockets;
using System.Text;
using System.Threading;

namespace FanucCnc
{
    public class CncController : IDisposable
    {
        readonly object _Lock = new object();
        readonly List<short[]> _History = new List<short[]>();
        DateTime _LastStamp = DateTime.MinValue;
        TcpListener _Listener;
        readonly List<TcpClient> _Clients = new List<TcpClient>();

        // sampling
        int _SampleIntervalMs;
        short[] _SampleAxes;
        List<float>[] _Samples;
        DateTime _CycleStart = DateTime.MaxValue;
        DateTime _CycleEnd = DateTime.MaxValue;
        DateTime _LastSample;

        public int Port { get; private set; }

        /// <summary>Records the history holds at most.</summary>
        public int Capacity { get; set; } = 100;

        /// <summary>Clock of the CNC (the records' stamps).</summary>
        public Func<DateTime> Clock { get; set; } = () => DateTime.Now;

        public int HistoryCount { get { lock (_Lock) { return _History.Count; } } }

        public void Start(int port = 8193)
        {
            _Listener = new TcpListener(IPAddress.Loopback, port);
            _Listener.Start();
            Port = ((IPEndPoint)_Listener.LocalEndpoint).Port;
            new Thread(() =>
            {
                while (true)
                {
                    TcpClient client;
                    try { client = _Listener.AcceptTcpClient(); }
                    catch (Exception) { return; }
                    lock (_Clients) { _Clients.Add(client); }
                    new Thread(() => Serve(client)) { IsBackground = true }.Start();
                }
            }) { IsBackground = true, Name = "FOCAS stand-in" }.Start();
        }

        public void Dispose()
        {
            try { _Listener?.Stop(); } catch (Exception) { }
            lock (_Clients) { _Clients.ForEach(x => x.Close()); }
        }

        // ---- operation history -------------------------------------------------------------------

        /// <summary>An MDI key pressed on the operator's panel.</summary>
        public void KeyOperation(byte keyCode) => Add(0, keyCode, 0, 0, 0);

        /// <summary>A signal changed (e.g. a switch of the machine's panel).</summary>
        public void SignalChange(short sigName, byte oldValue, byte newValue, short sigNo) => Add(1, sigName, oldValue, newValue, sigNo);

        public void Alarm(short group, short no, short axis) => Add(2, group, no, axis, 0);

        void Add(short type, short p1, short p2, short p3, short p4)
        {
            lock (_Lock)
            {
                var now = Clock();
                now = now.AddTicks(-(now.Ticks % TimeSpan.TicksPerSecond));
                if (now.Date != _LastStamp.Date) { Append(3, now, 0, 0, 0, 0); }
                if (now != _LastStamp) { Append(4, now, 0, 0, 0, 0); }
                _LastStamp = now;
                Append(type, now, p1, p2, p3, p4);
            }
        }

        void Append(short type, DateTime t, short p1, short p2, short p3, short p4)
        {
            _History.Add(new[] { type, (short)t.Year, (short)t.Month, (short)t.Day, (short)t.Hour, (short)t.Minute, (short)t.Second, p1, p2, p3, p4 });
            while (_History.Count > Capacity) { _History.RemoveAt(0); }
        }

        // ---- machining cycle and sampling ----------------------------------------------------------

        /// <summary>Runs a machining cycle for the given time from now.</summary>
        public void RunCycle(TimeSpan duration)
        {
            lock (_Lock)
            {
                _CycleStart = Clock();
                _CycleEnd = _CycleStart + duration;
                _LastSample = _CycleStart;
            }
        }

        /// <summary>Load (%) of an axis at a time of the cycle: the cutting load of each axis swings with its own period.</summary>
        static float Load(int axis, double seconds) => (float)Math.Round(30 + 20 * Math.Sin(seconds * Math.PI * axis), 2);

        /// <summary>Status and the samples since the last read (sampling needs a started cycle).</summary>
        string ReadSamples()
        {
            var now = Clock();
            if (now < _CycleStart || _CycleStart == DateTime.MaxValue) { return "0 -1"; }
            var until = now < _CycleEnd ? now : _CycleEnd;
            var step = TimeSpan.FromMilliseconds(_SampleIntervalMs);
            while (_LastSample + step <= until)
            {
                _LastSample += step;
                var t = (_LastSample - _CycleStart).TotalSeconds;
                for (var ch = 0; ch < _SampleAxes.Length; ch++) { _Samples[ch].Add(Load(_SampleAxes[ch], t)); }
            }
            var status = now >= _CycleEnd ? 0 : 1;
            var data = _Samples.Select(x => x.Count == 0 ? "-" : string.Join(",", x.Select(v => v.ToString("R", CultureInfo.InvariantCulture)))).ToList();
            foreach (var list in _Samples) { list.Clear(); }
            return "0 " + status + (data.Count > 0 ? " " + string.Join(" ", data) : "");
        }

        // ---- protocol ------------------------------------------------------------------------------

        void Serve(TcpClient client)
        {
            using (client)
            {
                try
                {
                    var stream = client.GetStream();
                    var reader = new StreamReader(stream, Encoding.ASCII);
                    var writer = new StreamWriter(stream, Encoding.ASCII) { NewLine = "\n", AutoFlush = true };
                    string line;
                    while ((line = reader.ReadLine()) != null)
                    {
                        string answer;
                        try { answer = Answer(line.Split(' ')); }
                        catch (Exception) { answer = "3"; }
                        writer.WriteLine(answer);
                    }
                }
                catch (IOException) { }
            }
        }

        /// <summary>An answer: the FOCAS return code (0 = EW_OK, 3 = EW_NUMBER) and its values.</summary>
        string Answer(string[] f)
        {
            lock (_Lock)
            {
                switch (f[0])
                {
                    case "HISNO":
                        return "0 " + _History.Count;
                    case "HIS":
                        {
                            int s = int.Parse(f[1]), e = Math.Min(int.Parse(f[2]), _History.Count);
                            if (s < 1 || s > e) { return "3"; }
                            var recs = _History.Skip(s - 1).Take(e - s + 1).Select(r => string.Join(",", r));
                            return "0 " + string.Join(" ", recs);
                        }
                    case "SMPL":
                        switch (f[1])
                        {
                            case "START":
                                _SampleIntervalMs = Math.Max(1, int.Parse(f[2]));
                                _SampleAxes = f[3].Split(',').Select(short.Parse).ToArray();
                                _Samples = _SampleAxes.Select(_ => new List<float>()).ToArray();
                                if (Clock() >= _CycleEnd) { _CycleStart = _CycleEnd = DateTime.MaxValue; }
                                _LastSample = Clock() > _CycleStart ? Clock() : _CycleStart;
                                return "0";
                            case "READ":
                                return _SampleAxes == null ? "3" : ReadSamples();
                            case "END":
                                _SampleAxes = null;
                                return "0";
                        }
                        return "3";
                    default:
                        return "3";
                }
            }
        }

        static void Main(string[] args)
        {
            var cnc = new CncController();
            cnc.Start(args.Length > 0 ? int.Parse(args[0]) : 8193);
            Console.WriteLine($"CNC stand-in on 127.0.0.1:{cnc.Port}. Enter: key operation, c: 5 s cycle, q: end.");
            string line;
            while ((line = Console.ReadLine()) != null && line != "q")
            {
                if (line == "c") { cnc.RunCycle(TimeSpan.FromSeconds(5)); }
                else { cnc.KeyOperation((byte)(line.Length > 0 ? line[0] : 'A')); }
            }
            cnc.Dispose();
        }
    }
}
