// Stand-in for a PLC that speaks the text "host link" protocol over TCP (what PlcCommForHostLink
// talks to). One CRLF-ended command per line, one reply line each:
//   RDS <dev><addr>.S <n>            -> n signed decimal words, space separated
//   RDS <dev><addr> <n>              -> n tokens 0/1
//   WRS <dev><addr>.S <n> v1 .. vn   -> "OK"
//   WRS <dev><addr> <n> b1 .. bn     -> "OK"
// Addresses of B, VB and W are hexadecimal, all others decimal. Errors: E0 an unknown device or a
// bad address, E1 a malformed command, E4 a write to a read-only device (CM).
using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Net;
using System.Net.Sockets;
using System.Text;
using System.Threading;

namespace PlcPeers
{
    public class HostLinkPeer : IDisposable
    {
        static readonly string[] Devices = { "R", "B", "MR", "LR", "CR", "CM", "VB", "DM", "EM", "FM", "ZF", "W", "TM", "T", "C", "Z", "VM" };
        static readonly string[] HexDevices = { "B", "VB", "W" };

        readonly TcpListener _Listener;
        readonly Dictionary<(string, int), short> _Words = new Dictionary<(string, int), short>();
        readonly Dictionary<(string, int), bool> _Bits = new Dictionary<(string, int), bool>();
        volatile bool _Stop;

        public HostLinkPeer(int port)
        {
            _Listener = new TcpListener(IPAddress.Loopback, port);
            _Listener.Start();
            Port = ((IPEndPoint)_Listener.LocalEndpoint).Port;
            new Thread(AcceptLoop) { IsBackground = true, Name = "HostLinkPeer" }.Start();
        }

        public int Port { get; }

        /// <summary>The last command received (for checking what the client sent).</summary>
        public string LastCommand { get; private set; } = "";

        public short GetWord(string device, int address)
        {
            lock (_Words) { return _Words.TryGetValue((device, address), out var v) ? v : (short)0; }
        }

        public bool GetBit(string device, int address)
        {
            lock (_Bits) { return _Bits.TryGetValue((device, address), out var v) && v; }
        }

        void AcceptLoop()
        {
            while (!_Stop)
            {
                TcpClient client;
                try { client = _Listener.AcceptTcpClient(); }
                catch (SocketException) { return; }
                catch (ObjectDisposedException) { return; }
                new Thread(() => Serve(client)) { IsBackground = true }.Start();
            }
        }

        void Serve(TcpClient client)
        {
            using (client)
            using (var stream = client.GetStream())
            using (var reader = new StreamReader(stream, Encoding.ASCII))
            using (var writer = new StreamWriter(stream, Encoding.ASCII) { NewLine = "\r\n", AutoFlush = true })
            {
                try
                {
                    string line;
                    while (!_Stop && (line = reader.ReadLine()) != null)
                    {
                        LastCommand = line;
                        writer.WriteLine(Answer(line));
                    }
                }
                catch (IOException) { }
            }
        }

        /// <summary>The reply line to one command.</summary>
        public string Answer(string line)
        {
            var parts = line.Trim().Split(new[] { ' ' }, StringSplitOptions.RemoveEmptyEntries);
            // Only RDS and WRS are served here. Any other host-link command, such as RD or WR,
            // gets E1, whereas a real host-link PLC answers it.
            if (parts.Length < 3 || (parts[0] != "RDS" && parts[0] != "WRS")) { return "E1"; }
            var target = parts[1];
            // Of the data-format suffixes, only .S is recognised. A target with another suffix,
            // such as .U or .D, then fails to parse and gets E0, unlike on a real PLC.
            var isWord = target.EndsWith(".S");
            if (isWord) { target = target.Substring(0, target.Length - 2); }
            // Any address is accepted for a known device, with no per-device range, so an address
            // that a real PLC rejects with E0 reads here as 0 until it is written.
            if (!TryParseAddress(target, out var device, out var address)) { return "E0"; }
            if (!int.TryParse(parts[2], NumberStyles.Integer, CultureInfo.InvariantCulture, out var count) || count <= 0 || count > 1000) { return "E1"; }

            if (parts[0] == "RDS")
            {
                if (parts.Length != 3) { return "E1"; }
                if (isWord)
                {
                    return string.Join(" ", Enumerable.Range(address, count).Select(a => GetWord(device, a).ToString(CultureInfo.InvariantCulture)));
                }
                return string.Join(" ", Enumerable.Range(address, count).Select(a => GetBit(device, a) ? "1" : "0"));
            }

            if (parts.Length != 3 + count) { return "E1"; }
            if (device == "CM") { return "E4"; }
            var values = parts.Skip(3).ToList();
            if (isWord)
            {
                var words = new List<short>();
                foreach (var v in values)
                {
                    if (!short.TryParse(v, NumberStyles.Integer, CultureInfo.InvariantCulture, out var w)) { return "E1"; }
                    words.Add(w);
                }
                lock (_Words) { for (int i = 0; i < count; i++) { _Words[(device, address + i)] = words[i]; } }
                return "OK";
            }
            if (values.Any(v => v != "0" && v != "1")) { return "E1"; }
            lock (_Bits) { for (int i = 0; i < count; i++) { _Bits[(device, address + i)] = values[i] == "1"; } }
            return "OK";
        }

        static bool TryParseAddress(string target, out string device, out int address)
        {
            device = "";
            address = 0;
            // Hex devices first: "VB1a", "Bff", "W10"; the longest name that fits wins.
            foreach (var d in HexDevices.OrderByDescending(x => x.Length))
            {
                if (target.StartsWith(d) && target.Length > d.Length)
                {
                    var rest = target.Substring(d.Length);
                    if (rest.All(Uri.IsHexDigit) && rest == rest.ToLowerInvariant()
                        && int.TryParse(rest, NumberStyles.HexNumber, CultureInfo.InvariantCulture, out address))
                    {
                        device = d;
                        return true;
                    }
                }
            }
            var letters = new string(target.TakeWhile(char.IsLetter).ToArray());
            var digits = target.Substring(letters.Length);
            if (!Devices.Contains(letters) || HexDevices.Contains(letters) || digits.Length == 0 || !digits.All(char.IsDigit)) { return false; }
            device = letters;
            return int.TryParse(digits, NumberStyles.None, CultureInfo.InvariantCulture, out address);
        }

        public void Dispose()
        {
            _Stop = true;
            _Listener.Stop();
        }
    }
}
